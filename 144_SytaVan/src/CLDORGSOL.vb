' Loads, saves and stages ordlist rows together with their ordlisttc quantity rows, the type 'Y'
' child rows linked through ol_olprogr, and the zzattivit and zzassris rows keyed by the same
' progressive number. GetOrdlist fills one DataSet with ORDLIST, ORDLISTTC and TESTORD from
' strMainQuery plus filters, then calls GetOrdListImpegni to add the child tables. SalvaOrdlist
' writes one master row and can rewrite its children inside a single transaction. RiempiTmpTable
' copies chosen rows into TT tables under instance ids the caller supplies. Failures are rethrown
' as NTSException built by CLN__STD.GestError with the last SQL text.
#Region "Imports"
Imports System.Collections
Imports System.Data
Imports System.Data.Common

Imports metodiBD
Imports metodiSg
Imports metodiNou
#End Region

''' <summary>
''' Methods call OpenRecordset, Execute, ApriDB, the transaction methods and the GetQuery builders
''' on Me without defining them here, so they come from the base class chain that starts at
''' CLDMGDOCU. Every method is Overridable, so a derived class can replace a single step.
''' </summary>
Public Class CLDORGSOL
    Inherits CLDMGDOCU

    ''' <summary>
    ''' Base SELECT shared by GetOrdlist and GetOrdListImpegni. It ends after the last join, so
    ''' callers must append a WHERE clause and may append ORDER BY. Besides ordlist.* it adds
    ''' descriptive xxo_ columns from lookup joins and constant columns ('N' as xxo_seleziona, the
    ''' ec_ placeholders, xxo_tcindtaglf and xxo_tctagliaf), so the DataSet carries columns that
    ''' later code fills. Only artico is an INNER JOIN, so a row whose article has no artico row is
    ''' dropped. xxo_livmindb takes the article level when ol_fase is 0, else the phase level, the
    ''' same choice AggiornaLLC makes.
    ''' </summary>
    Public strMainQuery As String = "SELECT ordlist.*, anagra.an_descr1 as xxo_conto, tb_desvalu as xxo_codvalu, 'N' as xxo_seleziona, " & _
                                    " tabmaga.tb_desmaga as xxo_magaz, tabmaga2.tb_desmaga as xxo_magaz2, tabmaga3.tb_desmaga as xxo_magimp, " & _
                                    " anagra1.an_descr1 as xxo_codclie, tb_desciva as xxo_codiva, tb_descove as xxo_controp, " & _
                                    " anagra2.an_descr1 as xxo_contocon, af_descr as xxo_fase, tsk_descr as xxo_pmtaskid, " & _
                                    " tb_descfam as xxo_codcfam, co_descr1 as xxo_commeca, tb_descena as xxo_codcena, " & _
                                    " tb_deslavo as xxo_codlavo, ar_codtagl as xxo_codtagl, ar_gescomm as xxo_gescomm, " & _
                                    " CASE WHEN ol_fase = 0 THEN ar_livmindb ELSE af_livmindb END as xxo_livmindb, " & _
                                    " ar_gesfasi as xxo_gesfasi, ar_coddb as xxo_coddb, ar_geslotti as xxo_geslotti, ar_gesubic as xxo_gesubic, ar_gestmatr as xxo_gestmatr, " & _
                                    " 0 as ec_anno, ' ' as ec_serie, 0 as ec_numdoc, ' ' as xxo_darave, artico.ar_tipoopz as xxo_tipoopz, " & _
                                    " 'H' as ec_tiporkor, 0 as ec_annoor, ' ' as ec_serieor, 0 as ec_numordor, analotti.alo_lottox as xxo_lottox, 0 as xxo_tcindtaglf, ' ' as xxo_tctagliaf, " & _
                                    " ar_descr as xxo_descrart, 0 as xxo_listpromo, ar_gruppo AS xxo_gruppo, ar_sotgru AS xxo_sotgru " & _
                                    " FROM (((((((((((((((((ordlist" & _
                                    " INNER JOIN artico ON ordlist.codditt = artico.codditt AND ordlist.ol_codart = artico.ar_codart) " & _
                                    " LEFT JOIN artfasi ON ordlist.codditt = artfasi.codditt AND ordlist.ol_codart = artfasi.af_codart AND ordlist.ol_fase = artfasi.af_fase) " & _
                                    " LEFT JOIN anagra ON ordlist.codditt = anagra.codditt AND ordlist.ol_conto = anagra.an_conto) " & _
                                    " LEFT JOIN anagra AS anagra1 ON ordlist.codditt = anagra1.codditt AND ordlist.ol_codclie = anagra1.an_conto) " & _
                                    " LEFT JOIN anagra AS anagra2 ON ordlist.codditt = anagra2.codditt AND ordlist.ol_contocontr = anagra2.an_conto) " & _
                                    " LEFT JOIN tabvalu ON ordlist.ol_codvalu = tabvalu.tb_codvalu) " & _
                                    " LEFT JOIN tabmaga ON ordlist.codditt = tabmaga.codditt AND ordlist.ol_magaz = tabmaga.tb_codmaga) " & _
                                    " LEFT JOIN tabmaga AS tabmaga2 ON ordlist.codditt = tabmaga2.codditt AND ordlist.ol_magaz2 = tabmaga2.tb_codmaga) " & _
                                    " LEFT JOIN tabmaga AS tabmaga3 ON ordlist.codditt = tabmaga3.codditt AND ordlist.ol_magimp = tabmaga3.tb_codmaga) " & _
                                    " LEFT JOIN tabciva ON ordlist.ol_codiva = tabciva.tb_codciva) " & _
                                    " LEFT JOIN tabcove ON ordlist.codditt = tabcove.codditt AND ordlist.ol_controp = tabcove.tb_codcove) " & _
                                    " LEFT JOIN tabcfam ON ordlist.codditt = tabcfam.codditt AND ordlist.ol_codcfam = tabcfam.tb_codcfam) " & _
                                    " LEFT JOIN commess ON ordlist.codditt = commess.codditt AND ordlist.ol_commeca = commess.co_comme) " & _
                                    " LEFT JOIN tabcena ON ordlist.codditt = tabcena.codditt AND ordlist.ol_codcena = tabcena.tb_codcena) " & _
                                    " LEFT JOIN tablavo ON ordlist.codditt = tablavo.codditt AND ordlist.ol_codlavo = tablavo.tb_codlavo) " & _
                                    " LEFT JOIN tasks ON ordlist.codditt = tasks.codditt AND ordlist.ol_commeca = tasks.tsk_commeca AND ordlist.ol_pmtaskid = tasks.tsk_taskid) " & _
                                    " LEFT JOIN analotti ON ordlist.codditt = analotti.codditt AND ordlist.ol_codart = analotti.alo_codart AND ordlist.ol_lotto = analotti.alo_lotto) "


    '---------------------------------------------------------------------------------------
    ' Procedure : GetFirstMagazMercePropria
    ' DateTime  : 15/09/2011
    ' Author    : 
    ' Purpose   :
    '---------------------------------------------------------------------------------------
    '
    Public Overridable Function GetFirstMagazMercePropria(ByVal strDitta As String) As Integer
        ' Returns the lowest tb_codmaga among the company's tabmaga rows whose tb_flclavo is a
        ' single blank.
        Dim strSQL As String = ""
        Dim dtbTMP As New DataTable

        Try

            strSQL = "SELECT TOP 1 tb_codmaga, tb_desmaga " & _
                    " FROM tabmaga WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND tb_flclavo = ' '" & _
                    " ORDER BY tb_codmaga"
            dtbTMP = Me.OpenRecordset(strSQL)

            ' With no matching row the function result is never assigned, so the Integer default 0
            ' is returned; callers must read 0 as none found.
            If dtbTMP.Rows.Count > 0 Then
                GetFirstMagazMercePropria = CLN__STD.NTSCInt(dtbTMP.Rows(0).Item("tb_codmaga"))
            End If

        Catch Exc As Exception

            ' The SQL text goes into the wrapped error; it is still empty if the exception occurs
            ' before the query string is built.
            Throw New NTSException(CLN__STD.GestError(Exc, Me, strSQL, MyBase.oApp.InfoError))
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : GetTabgamaFromConto
    ' DateTime  : 13/09/2011
    ' Author    : 
    ' Purpose   :
    '---------------------------------------------------------------------------------------
    '
    Public Overridable Function GetTabgamaFromConto(ByVal strDitta As String, ByVal lConto As Integer) As Integer
        Dim strSQL As String = ""
        Dim dtbTMP As New DataTable

        Try
            ' Returns the code of a warehouse whose tb_magconto equals lConto, or 0 when none
            ' matches. The query has no ORDER BY, so with several matches the row used is
            ' whichever the database returns first.
            GetTabgamaFromConto = 0

            strSQL = "SELECT tb_codmaga FROM tabmaga WHERE codditt  =" & CLN__STD.CStrSQL(strDitta) & " AND tb_magconto = " & lConto.ToString
            dtbTMP = Me.OpenRecordset(strSQL)

            If dtbTMP.Rows.Count > 0 Then
                GetTabgamaFromConto = CLN__STD.NTSCInt(dtbTMP.Rows(0).Item("tb_codmaga"))
            End If

            dtbTMP.Clear()

        Catch Exc As Exception

            Throw New NTSException(CLN__STD.GestError(Exc, Me, strSQL, MyBase.oApp.InfoError))
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : GetOrdlist
    ' DateTime  : 30/10/2008
    ' Author    : 
    ' Purpose   : Aggiornamento resulta date filtro
    '---------------------------------------------------------------------------------------
    '
    Public Overridable Function GetOrdlist(ByVal strDitta As String, _
                                           ByVal strOrdlistTipork As String, _
                                           ByVal strSQLArtico As String, _
                                           ByVal lConto As Integer, _
                                           ByVal lCommeca As Integer, _
                                           ByVal nMagaz As Integer, _
                                           ByVal strDatordini As String, _
                                           ByVal strDatordfin As String, _
                                           ByVal strDatconsini As String, _
                                           ByVal strDatconsfin As String, _
                                           ByVal bGenerato As Boolean, _
                                           ByVal bConfermato As Boolean, _
                                           ByVal bCongelato As Boolean, _
                                           ByVal bEmRDA As Boolean, _
                                           ByVal bAppRDA As Boolean, _
                                           ByVal bEmRDO As Boolean, _
                                           ByVal bEmOrdine As Boolean, _
                                           ByVal lProgr As Integer, _
                                           ByVal nCodStabilimento As Integer, _
                                           ByRef dsOut As DataSet) As Boolean
        ' Entry point without a sort choice. It first offers the call to a custom override through
        ' CheckInvokeCustomFunction, then falls back to the full overload with lOrdinamento 0,
        ' which orders by ol_progr.
        Dim strSQL As String = ""

        Try

            ' The array order must match the parameter list, because the custom path reads dsOut
            ' back from index 19, the twentieth element.
            Dim oParameters As New System.Collections.ArrayList(New Object() {strDitta, strOrdlistTipork, strSQLArtico, _
                                                                               lConto, lCommeca, nMagaz, strDatordini, _
                                                                               strDatordfin, strDatconsini, strDatconsfin, bGenerato, _
                                                                               bConfermato, bCongelato, bEmRDA, bAppRDA, bEmRDO, bEmOrdine, _
                                                                               lProgr, nCodStabilimento, dsOut})
            Dim oReturnValue As Object = Nothing

            '
            ' Se CustomClass è True allora si verifica l'aggiunta del prefisso
            ' al nome della Function e se esiste una Function Custom la si invoca
            '
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, oParameters, oReturnValue) Then
                ' The custom function receives dsOut inside the array, so its result is copied
                ' back from there before returning.
                dsOut = CType(oParameters(19), DataSet)                     ' Eventuale parametro da restituire
                Return CBool(oReturnValue)                                  ' Valore di ritorno del metodo
            End If

            Return GetOrdlist(strDitta, strOrdlistTipork, strSQLArtico, lConto, lCommeca, nMagaz, strDatordini, strDatordfin, strDatconsini, strDatconsfin, _
                              bGenerato, bConfermato, bCongelato, bEmRDA, bAppRDA, bEmRDO, bEmOrdine, lProgr, nCodStabilimento, dsOut, 0)

        Catch Exc As Exception

            Throw New NTSException(CLN__STD.GestError(Exc, Me, strSQL, MyBase.oApp.InfoError))
        End Try
    End Function


    '---------------------------------------------------------------------------------------
    ' Procedure : GetOrdlist
    ' DateTime  : 30/10/2008
    ' Author    : 
    ' Purpose   : Aggiornamento resulta date filtro
    '---------------------------------------------------------------------------------------
    '
    Public Overridable Function GetOrdlist(ByVal strDitta As String, _
                                           ByVal strOrdlistTipork As String, _
                                           ByVal strSQLArtico As String, _
                                           ByVal lConto As Integer, _
                                           ByVal lCommeca As Integer, _
                                           ByVal nMagaz As Integer, _
                                           ByVal strDatordini As String, _
                                           ByVal strDatordfin As String, _
                                           ByVal strDatconsini As String, _
                                           ByVal strDatconsfin As String, _
                                           ByVal bGenerato As Boolean, _
                                           ByVal bConfermato As Boolean, _
                                           ByVal bCongelato As Boolean, _
                                           ByVal bEmRDA As Boolean, _
                                           ByVal bAppRDA As Boolean, _
                                           ByVal bEmRDO As Boolean, _
                                           ByVal bEmOrdine As Boolean, _
                                           ByVal lProgr As Integer, _
                                           ByVal nCodStabilimento As Integer, _
                                           ByRef dsOut As DataSet, _
                                           ByVal lOrdinamento As Integer) As Boolean
        ' Builds one DataSet holding ORDLIST, ORDLISTTC and TESTORD, then the child tables from
        ' GetOrdListImpegni. The WHERE text built here is used twice, for the ORDLIST query and as
        ' the filter of the ordlisttc subquery, so both tables are limited to the same ol_progr
        ' set. Returns False only when GetOrdListImpegni does.
        Dim dtbTMP As New DataTable
        Dim strSQL As String = ""
        Dim strWhereCondition As String = ""

        Try

            ' The condition always fixes company and ol_tipork and restricts both ol_datord and
            ' ol_datcons to inclusive BETWEEN ranges, so callers must pass all four date strings;
            ' every later filter is only appended with AND.
            strSQL = strMainQuery

            ' DATA CONSEGNA
            strWhereCondition = " WHERE ordlist.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND ordlist.ol_tipork = " & CLN__STD.CStrSQL(strOrdlistTipork) & _
                    " AND ordlist.ol_datord BETWEEN " & CLN__STD.CDataSQL(strDatordini) & " AND " & CLN__STD.CDataSQL(strDatordfin) & _
                    " AND ordlist.ol_datcons BETWEEN " & CLN__STD.CDataSQL(strDatconsini) & " AND " & CLN__STD.CDataSQL(strDatconsfin)

            ' An empty strSQLArtico adds nothing; otherwise TraduciWhere receives it together with
            ' the condition built so far. The main query and the ordlisttc subquery both join
            ' artico, so article-based conditions resolve in either.
            If Not strSQLArtico = "" Then

                ' CONDIZIONE SULL'ARTICOLO
                Me.TraduciWhere(strSQLArtico, strWhereCondition)

            End If


            ' CONTO
            If lConto <> 0 Then

                ' A zero value for lConto, lCommeca, nMagaz, lProgr or nCodStabilimento means no
                ' filter on that column; any non-zero value becomes an equality test.
                strWhereCondition = strWhereCondition & " AND ordlist.ol_conto = " & lConto.ToString

            End If

            ' COMMESSA
            If lCommeca <> 0 Then

                strWhereCondition = strWhereCondition & " AND ordlist.ol_commeca = " & lCommeca.ToString

            End If

            ' MAGAZZINO
            If nMagaz <> 0 Then

                strWhereCondition = strWhereCondition & " AND ordlist.ol_magaz = " & nMagaz.ToString

            End If


            ' GENERATO
            If Not bGenerato Then

                ' Each status flag that is False excludes one ol_stato code: bGenerato ' ',
                ' bConfermato 'S', bCongelato 'F', bEmRDA 'P', bAppRDA 'Q', bEmRDO 'R', bEmOrdine
                ' 'T'. With all flags True no status test is added; with only bConfermato False
                ' the text gains ol_stato <> 'S' and every other status still appears.
                strWhereCondition = strWhereCondition + " AND ordlist.ol_stato <> ' '"

            End If

            ' CONFERMATO
            If Not bConfermato Then

                strWhereCondition = strWhereCondition + " AND ordlist.ol_stato <> 'S'"

            End If

            ' CONGELATO
            If Not bCongelato Then

                strWhereCondition = strWhereCondition + " AND ordlist.ol_stato <> 'F'"

            End If

            ' EMRDA
            If Not bEmRDA Then

                strWhereCondition = strWhereCondition + " AND ordlist.ol_stato <> 'P'"

            End If


            ' APPRDA
            If Not bAppRDA Then

                strWhereCondition = strWhereCondition + " AND ordlist.ol_stato <> 'Q'"

            End If

            ' EMRDO
            If Not bEmRDO Then

                strWhereCondition = strWhereCondition + " AND ordlist.ol_stato <> 'R'"

            End If

            ' EMOR
            If Not bEmOrdine Then

                strWhereCondition = strWhereCondition + " AND ordlist.ol_stato <> 'T'"

            End If

            'progressivo
            If lProgr <> 0 Then

                strWhereCondition = strWhereCondition + " AND ordlist.ol_progr = " & lProgr

            End If

            'Stabilimento
            If nCodStabilimento <> 0 Then

                ' nCodStabilimento is compared with the ol_commen column.
                strWhereCondition = strWhereCondition + " AND ordlist.ol_commen = " & nCodStabilimento

            End If

            ' Scrittura definitiva della query principale
            strSQL += strWhereCondition

            ' Scrittura della clausola ORDER BY
            strSQL += " ORDER BY "
            ' lOrdinamento picks the sort from 0 to 8: 0 ol_progr, 1 ol_codart then ol_fase, 2 the
            ' xxo_descrart and xxo_fase aliases, 3 ol_conto, 4 the xxo_conto name, 5 ol_datcons, 6
            ' ol_magaz, 7 ol_codcfam, 8 ol_codcena.
            If lOrdinamento = 0 Then

                strSQL += "ol_progr"

            ElseIf lOrdinamento = 1 Then

                strSQL += "ol_codart, ol_fase"

            ElseIf lOrdinamento = 2 Then

                ' Sorting by output aliases works because ORDER BY is evaluated after the select
                ' list; both aliases come from strMainQuery.
                strSQL += "xxo_descrart, xxo_fase"

            ElseIf lOrdinamento = 3 Then

                strSQL += "ol_conto"

            ElseIf lOrdinamento = 4 Then

                strSQL += "xxo_conto"

            ElseIf lOrdinamento = 5 Then

                strSQL += "ol_datcons"

            ElseIf lOrdinamento = 6 Then

                strSQL += "ol_magaz"

            ElseIf lOrdinamento = 7 Then

                strSQL += "ol_codcfam"

            ElseIf lOrdinamento = 8 Then

                strSQL += "ol_codcena"

            End If

            ' ORDLIST is loaded without an existing DataSet and the result replaces dsOut; the
            ' calls that follow pass dsOut, so their tables join the same set.
            dsOut = Me.OpenRecordset(strSQL, , "ORDLIST", Nothing)


            ' Size rows are limited to the ol_progr values selected by the same WHERE text; the
            ' subquery joins artico like the main query so that text resolves unchanged. The
            ' constant ec_ columns match those SalvaOrdlist maps for ordlisttc.
            strSQL = "SELECT ordlisttc.*, ' ' as ec_tipork, 0 as ec_anno, ' ' as ec_serie, 0 as ec_numdoc " & _
                    " FROM ordlisttc " & _
                    " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND ol_progr IN (SELECT ol_progr FROM ordlist" & _
                    " INNER JOIN artico ON  ordlist.codditt = artico.codditt AND ordlist.ol_codart = artico.ar_codart " & _
                    strWhereCondition & ")"
            Me.OpenRecordset(strSQL, , "ORDLISTTC", dsOut)

            ' TOP 0 returns no rows, only the testord columns, so TESTORD exists in dsOut as an
            ' empty table with the right shape.
            strSQL = "SELECT TOP 0 testord.*  FROM testord  WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            Me.OpenRecordset(strSQL, , "TESTORD", dsOut)

            ' Passing -1 as lProgrH makes GetOrdListImpegni add ORDLISTIMP, ORDLISTIMPTC, ATTIVIT
            ' and ASSRIS filtered on progressive -1, so those tables exist with their columns
            ' before any master is chosen.
            If Not GetOrdListImpegni(strDitta, -1, dsOut) Then Return False

            Return True

        Catch Exc As Exception

            Throw New NTSException(CLN__STD.GestError(Exc, Me, strSQL, MyBase.oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Adds the child data of the ordlist row whose progressive is lProgrH: type 'Y' rows linked
    ''' through ol_olprogr as ORDLISTIMP, their ordlisttc rows as ORDLISTIMPTC, zzattivit rows as
    ''' ATTIVIT and zzassris rows as ASSRIS, each appended to dsOut. Child rows get a size index and
    ''' size label filled in; activity rows get converted time columns. Returns True or throws.
    ''' </summary>
    Public Overridable Function GetOrdListImpegni(ByVal strDitta As String, _
                                                  ByVal lProgrH As Integer, _
                                                  ByRef dsOut As DataSet) As Boolean
        Dim dtrRow As DataRow

        Dim dtbXX As New DataTable
        Dim dtbORLT As New DataTable
        Dim dtbTRF As New DataTable
        Dim strSQL As String = ""

        Try

            strSQL = strMainQuery

            ' CONDIZIONE PER IMPEGNI FITTIZI
            strSQL += " WHERE ordlist.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ordlist.ol_tipork = 'Y' AND ordlist.ol_olprogr = " & lProgrH.ToString

            dsOut = Me.OpenRecordset(strSQL, , "ORDLISTIMP", dsOut)
            'ordlisttc
            strSQL = "SELECT ordlisttc.*, ' ' as ec_tipork, 0 as ec_anno, ' ' as ec_serie, 0 as ec_numdoc" & _
            " FROM ordlisttc INNER JOIN ordlist ON ordlist.codditt = ordlisttc.codditt AND ordlist.ol_progr = ordlisttc.ol_progr" & _
            " WHERE ordlist.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ordlist.ol_tipork = 'Y' AND ordlist.ol_olprogr = " & lProgrH.ToString
            dsOut = Me.OpenRecordset(strSQL, , "ORDLISTIMPTC", dsOut)

            ' For each child its own ordlisttc row is read again so the size slot in use can be
            ' derived; a child with no ordlisttc row keeps the constant 0 and blank from
            ' strMainQuery.
            For Each dtrRow In dsOut.Tables("ORDLISTIMP").Rows

                strSQL = " SELECT * FROM ordlisttc" & _
                         " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                         " AND ol_progr = " & CLN__STD.NTSCInt(dtrRow("ol_progr"))
                dtbTRF = Me.OpenRecordset(strSQL)


                If dtbTRF.Rows.Count > 0 Then

                    Dim dtrTRF As DataRow = dtbTRF.Rows(0)

                    Dim i As Integer = 0
                    Dim nIndtagl As Integer = CLN__STD.NTSCInt(dtrTRF("ol_progr"))

                    ' Scans ol_quant01 to ol_quant24 and keeps the first non-zero slot: with
                    ' quant01 = 0, quant02 = 0 and quant03 = 5, i becomes 3 and later slots are
                    ' not looked at. i stays 0 when every slot is zero.
                    If Not CLN__STD.NTSCDec(dtrTRF("ol_quant01")) = 0 Then
                        i = 1
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant02")) = 0 Then
                        i = 2
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant03")) = 0 Then
                        i = 3
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant04")) = 0 Then
                        i = 4
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant05")) = 0 Then
                        i = 5
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant06")) = 0 Then
                        i = 6
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant07")) = 0 Then
                        i = 7
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant08")) = 0 Then
                        i = 8
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant09")) = 0 Then
                        i = 9
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant10")) = 0 Then
                        i = 10
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant11")) = 0 Then
                        i = 11
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant12")) = 0 Then
                        i = 12
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant13")) = 0 Then
                        i = 13
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant14")) = 0 Then
                        i = 14
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant15")) = 0 Then
                        i = 15
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant16")) = 0 Then
                        i = 16
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant17")) = 0 Then
                        i = 17
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant18")) = 0 Then
                        i = 18
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant19")) = 0 Then
                        i = 19
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant20")) = 0 Then
                        i = 20
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant21")) = 0 Then
                        i = 21
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant22")) = 0 Then
                        i = 22
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant23")) = 0 Then
                        i = 23
                    ElseIf Not CLN__STD.NTSCDec(dtrTRF("ol_quant24")) = 0 Then
                        i = 24
                    End If

                    ' When no slot holds a quantity the stored ol_tcindtagl is used instead, so
                    ' the index used for the label lookup is taken from the row itself.
                    dtrRow("xxo_tcindtaglf") = CLN__STD.NTSCInt(IIf(i = 0, dtrRow("ol_tcindtagl"), i))

                    ' ValCodiceDb is given the article's xxo_codtagl, the table name TABTAGL and
                    ' dtbXX, whose first row is then read directly, so that code must exist. The
                    ' label column is tb_dest plus the index padded to two digits: index 3 reads
                    ' tb_dest03, and the value is stored trimmed and in upper case.
                    ValCodiceDb(CLN__STD.NTSCInt(dtrRow("xxo_codtagl")).ToString, strDitta, "TABTAGL", "N", "", dtbXX)
                    dtrRow("xxo_tctagliaf") = CLN__STD.NTSCStr(dtbXX.Rows(0)("tb_dest" & dtrRow("xxo_tcindtaglf").ToString.PadLeft(2, "0"c))).ToUpper.Trim

                    ' AcceptChanges marks the row Unchanged again, so the derived xxo_ values are
                    ' not treated as edits by code that inspects RowState.
                    dtrRow.AcceptChanges()

                End If

            Next

            ' ATTIVIT rows carry constant key columns and six xx_ time columns declared as 0.0, so
            ' the loop below has decimal columns to write into. artico is INNER JOINed on
            ' at_coddb, so an activity whose at_coddb is not an article is not loaded.
            strSQL = "SELECT zzattivit.*, 'H' as at_tipork, 0 as at_anno, ' ' as at_serie, 0 as at_numord, " & _
            " ar_descr as xx_coddb, tb_deslavo as xx_codlavo, " & _
            " 0.0 as xx_tempattpr, 0.0 as xx_tempesepr, " & _
            " 0.0 as xx_tempattprm, 0.0 as xx_tempeseprm, " & _
            " 0.0 as xx_tempattees, 0.0 as xx_tempesees " & _
            " FROM (zzattivit" & _
            " INNER JOIN artico ON zzattivit.codditt = artico.codditt AND zzattivit.at_coddb = artico.ar_codart) " & _
            " LEFT JOIN tablavo ON zzattivit.codditt = tablavo.codditt AND zzattivit.at_codlavo = tablavo.tb_codlavo "

            strSQL = strSQL & " WHERE zzattivit.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND at_progr = " & lProgrH.ToString
            dsOut = Me.OpenRecordset(strSQL, , "ATTIVIT", dsOut)


            ' Each stored time passes through ConvOra100Ora60 into its xx_ column.
            For Each dtrRow In dsOut.Tables("ATTIVIT").Rows

                dtrRow("xx_tempattpr") = CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(dtrRow("at_tempattpr")))
                dtrRow("xx_tempesepr") = CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(dtrRow("at_tempesepr")))
                ' The two minute columns are computed from the already converted xx_tempattpr and
                ' xx_tempesepr, not from the raw at_ values, so these lines must stay after the
                ' two above.
                dtrRow("xx_tempattprm") = CLN__STD.ConvOra60Minuti(CLN__STD.NTSCDec(dtrRow("xx_tempattpr")))
                dtrRow("xx_tempeseprm") = CLN__STD.ConvOra60Minuti(CLN__STD.NTSCDec(dtrRow("xx_tempesepr")))
                dtrRow("xx_tempattees") = CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(dtrRow("at_tempattees")))
                dtrRow("xx_tempesees") = CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(dtrRow("at_tempesees")))

            Next

            ' ASSRIS descriptions come from LEFT JOINs on tabcent and tabcove, so a row with an
            ' unknown code is still loaded, with a null description.
            strSQL = "SELECT zzassris.*, 'H' as as_tipork, 0 as as_anno, ' ' as as_serie, 0 as as_numord, " & _
            " tb_descent as xx_codcent, tb_descove as xx_controp " & _
            " FROM (zzassris LEFT JOIN tabcent ON zzassris.codditt = tabcent.codditt AND zzassris.as_codcent = tabcent.tb_codcent) " & _
            " LEFT JOIN tabcove ON zzassris.codditt = tabcove.codditt AND zzassris.as_controp = tabcove.tb_codcove "

            strSQL = strSQL & " WHERE zzassris.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND as_progr = " & lProgrH.ToString
            dsOut = Me.OpenRecordset(strSQL, , "ASSRIS", dsOut)

            Return True

        Catch Exc As Exception

            Throw New NTSException(CLN__STD.GestError(Exc, Me, strSQL, MyBase.oApp.InfoError))
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : SalvaOrdlist
    ' DateTime  : 13/02/2006
    ' Author    : 
    ' Purpose   : Salvataggio proposte
    '---------------------------------------------------------------------------------------
    '
    Public Overridable Function SalvaOrdlist(ByVal strDitta As String, ByRef ds As DataSet, _
    ByVal lProgr As Integer, ByVal strTipork As String, ByVal strState As String, ByVal bModTCO As Boolean, _
    ByVal bRiscriviImpegni As Boolean) As Boolean


        ' The seven-argument form delegates with bGestioneAbbinamentiTaglie set to False; here
        ' that flag is only forwarded to a custom override.
        Return SalvaOrdlist(strDitta, ds, lProgr, strTipork, strState, bModTCO, bRiscriviImpegni, False)

    End Function

    ''' <summary>
    ''' Writes the ordlist row with progressive lProgr on one connection inside one transaction.
    ''' strState 'D' deletes it, and for type 'H' also its children. Any other state saves the CORPO
    ''' row according to its RowState and, for type 'H' with bRiscriviImpegni, replaces all of its
    ''' children with the rows in CORPOIMP, CORPOIMPTC, ATTIVIT and ASSRIS. bModTCO decides whether
    ''' ordlisttc is touched. Returns True or throws.
    ''' </summary>
    Public Overridable Function SalvaOrdlist(ByVal strDitta As String, ByRef ds As DataSet, _
    ByVal lProgr As Integer, ByVal strTipork As String, ByVal strState As String, ByVal bModTCO As Boolean, _
    ByVal bRiscriviImpegni As Boolean, ByVal bGestioneAbbinamentiTaglie As Boolean) As Boolean


        Dim strSQL As String = ""
        Dim strCampi As String = ""
        Dim strValori As String = ""
        Dim i As Integer = 0
        Dim l As Integer = 0
        Dim dtrRow() As DataRow = Nothing
        Dim dtrRowTC() As DataRow = Nothing
        Dim nIndtagl As Integer = 0
        Dim cnT As DBConnection = Nothing

        Dim dtbOrdlist As New DataTable
        Dim dtbOrdlisttc As New DataTable

        Dim dtbAttivit As New DataTable
        Dim dtbAssris As New DataTable
        Dim dtbTmp As New DataTable

        Try

            '
            ' Se CustomClass è True allora si verifica l'aggiunta del prefisso
            ' al nome della Function e se esiste una Function Custom la si invoca
            '
            Dim oParameters As New System.Collections.ArrayList(New Object() {strDitta, ds, lProgr, _
                                                                               strTipork, strState, bModTCO, _
                                                                               bRiscriviImpegni, bGestioneAbbinamentiTaglie})
            Dim oReturnValue As Object = Nothing
            '
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, oParameters, oReturnValue) Then
                ds = CType(oParameters(1), DataSet)                     ' Eventuale parametro da restituire
                Return CBool(oReturnValue)                              ' Valore di ritorno del metodo
            End If

            ' Column map handed to the GetQuery builders: each row pairs a DataSet column with a
            ' database column. ec_riga is written to ol_progr and ec_rigaor to ol_olprogr; the
            ' other entries, with an empty database name, are exactly the constant ec_ columns
            ' strMainQuery adds.
            dtbOrdlist.Columns.Add("datatable", GetType(String))
            dtbOrdlist.Columns.Add("database", GetType(String))
            dtbOrdlist.Rows.Add("ec_riga", "ol_progr")
            dtbOrdlist.Rows.Add("ec_rigaor", "ol_olprogr")
            dtbOrdlist.Rows.Add("ec_anno", "")
            dtbOrdlist.Rows.Add("ec_serie", "")
            dtbOrdlist.Rows.Add("ec_numdoc", "")
            dtbOrdlist.Rows.Add("ec_tiporkor", "")
            dtbOrdlist.Rows.Add("ec_annoor", "")
            dtbOrdlist.Rows.Add("ec_serieor", "")
            dtbOrdlist.Rows.Add("ec_numordor", "")
            dtbOrdlist.AcceptChanges()

            ' Same kind of map for ordlisttc rows: ec_riga goes to ol_progr, and the constant ec_
            ' columns of the ORDLISTTC queries get an empty name.
            dtbOrdlisttc.Columns.Add("datatable", GetType(String))
            dtbOrdlisttc.Columns.Add("database", GetType(String))
            dtbOrdlisttc.Rows.Add("ec_riga", "ol_progr")
            dtbOrdlisttc.Rows.Add("ec_tipork", "")
            dtbOrdlisttc.Rows.Add("ec_anno", "")
            dtbOrdlisttc.Rows.Add("ec_serie", "")
            dtbOrdlisttc.Rows.Add("ec_numdoc", "")
            dtbOrdlisttc.AcceptChanges()

            ' One map serves both activity and resource rows, with at_ entries for zzattivit and
            ' as_ entries for zzassris; the ASSRIS insert below passes this table too.
            dtbAttivit.Columns.Add("datatable", GetType(String))
            dtbAttivit.Columns.Add("database", GetType(String))
            dtbAttivit.Rows.Add("at_riga", "at_progr")
            dtbAttivit.Rows.Add("at_tipork", "")
            dtbAttivit.Rows.Add("at_anno", "")
            dtbAttivit.Rows.Add("at_serie", "")
            dtbAttivit.Rows.Add("at_numord", "")
            dtbAttivit.Rows.Add("as_riga", "as_progr")
            dtbAttivit.Rows.Add("as_tipork", "")
            dtbAttivit.Rows.Add("as_anno", "")
            dtbAttivit.Rows.Add("as_serie", "")
            dtbAttivit.Rows.Add("as_numord", "")
            dtbAttivit.AcceptChanges()

            ' Every Execute and the existence check below pass cnT, so all deletes and inserts
            ' belong to this transaction and are committed together by ChiudiTrans or discarded by
            ' AnnullaTrans in the handler.
            cnT = Me.ApriDB()
            Me.ApriTrans(cnT)

            ' Deletion removes the children first for type 'H', then the row itself; the other
            ' branch never deletes the master.
            If strState = "D" Then

                If strTipork = "H" Then

                    If bModTCO Then

                        ' Size rows of the children are deleted before the children, because the
                        ' subquery finds them through ordlist rows with ol_olprogr = lProgr;
                        ' deleting those ordlist rows first would leave nothing for the subquery
                        ' to match.
                        strSQL = "DELETE FROM ordlisttc WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ol_progr IN" & _
                                  " (SELECT ol_progr FROM ordlist " & _
                                  " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ol_olprogr = " & lProgr.ToString & ")"
                        i = Me.Execute(strSQL, , cnT)

                    End If

                    strSQL = "DELETE FROM ordlist WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                             " AND ol_olprogr = " & lProgr.ToString
                    i = Me.Execute(strSQL, , cnT)

                    strSQL = "DELETE FROM zzassris WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                             " AND as_progr = " & lProgr.ToString
                    i = Me.Execute(strSQL, , cnT)

                    strSQL = "DELETE FROM zzattivit WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                             " AND at_progr = " & lProgr.ToString
                    i = Me.Execute(strSQL, , cnT)

                End If

                ' The row itself is removed for any ol_tipork. Its ordlisttc row is keyed directly
                ' by ol_progr, so the order of these two deletes does not matter.
                strSQL = "DELETE FROM ordlist WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                         " AND ol_progr = " & lProgr.ToString
                i = Me.Execute(strSQL, , cnT)

                If bModTCO Then

                    strSQL = "DELETE FROM ordlisttc WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                             " AND ol_progr = " & lProgr.ToString
                    i = Me.Execute(strSQL, , cnT)

                End If

            Else

                ' CORPO must hold a row with ec_riga equal to lProgr, since element 0 is used
                ' without a length check. An Unchanged row is neither inserted nor updated, though
                ' its children may still be rewritten below.
                dtrRow = ds.Tables("CORPO").Select("ec_riga = " & lProgr.ToString)

                ' An Added row becomes an INSERT. The column list and the values both come from
                ' the CORPO schema with ec_ mapped to ol_ and the dtbOrdlist map, so both must be
                ' built from the same table to line up.
                If dtrRow(0).RowState = DataRowState.Added Then

                    ' Composizione della query di inserimento dei dati nella riga di master
                    strSQL = "INSERT INTO ordlist " & Me.GetQueryInsertField(ds.Tables("CORPO"), "ol_", , "ec_", dtbOrdlist)
                    strValori = Me.GetQueryInsertValue(ds.Tables("CORPO"), dtrRow(0), "ol_", , "ec_", dtbOrdlist)
                    i = Me.Execute(strSQL + " VALUES " + strValori, , cnT)

                    ' With bModTCO the matching CORPOTC row is inserted too; when none exists only
                    ' the ordlist row is written.
                    If bModTCO Then

                        dtrRowTC = ds.Tables("CORPOTC").Select("ec_riga = " & lProgr.ToString)

                        ' Composizione della query di inserimento dei dati nella riga di master TCO
                        If dtrRowTC.Length > 0 Then

                            strSQL = "INSERT INTO ordlisttc " & Me.GetQueryInsertField(ds.Tables("CORPOTC"), "ol_", , "ec_", dtbOrdlisttc)
                            strValori = Me.GetQueryInsertValue(ds.Tables("CORPOTC"), dtrRowTC(0), "ol_", , "ec_", dtbOrdlisttc)
                            i = Me.Execute(strSQL + " VALUES " + strValori, , cnT)

                        End If

                    End If

                End If

                ' A Modified row becomes an UPDATE keyed by company and lProgr; GetQueryUpdate
                ' builds the SET list with the same prefix mapping and map as the insert.
                If dtrRow(0).RowState = DataRowState.Modified Then

                    ' Composizione della query di aggiornamento dei dati di testa
                    strSQL = "UPDATE ordlist SET " + Me.GetQueryUpdate(ds.Tables("CORPO"), dtrRow(0), "ol_", , "ec_", dtbOrdlist) & _
                             " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                             " AND ol_progr = " & lProgr.ToString
                    i = Me.Execute(strSQL, , cnT)

                    If bModTCO Then

                        dtrRowTC = ds.Tables("CORPOTC").Select("ec_riga = " & lProgr.ToString)

                        ' Composizione della query di aggiornamento dei dati nella riga di master TCO
                        If dtrRowTC.Length > 0 Then

                            strSQL = "UPDATE ordlisttc SET " + Me.GetQueryUpdate(ds.Tables("CORPOTC"), dtrRowTC(0), "ol_", , "ec_", dtbOrdlisttc) & _
                                    " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                    " AND ol_progr = " & lProgr.ToString
                            i = Me.Execute(strSQL, , cnT)

                        End If

                    End If

                End If

                ' Children are rewritten only for type 'H' with bRiscriviImpegni. Every stored
                ' child, its size rows, activities and resources are deleted and then inserted
                ' again from the DataSet, so those tables must hold the complete set, not just the
                ' changes. The key comes from the CORPO row's ec_riga.
                If strTipork = "H" And bRiscriviImpegni Then

                    If strTipork = "H" Then

                        If bModTCO Then

                            ' As in the delete branch, ordlisttc goes first because its subquery
                            ' needs the child rows still present.
                            strSQL = "DELETE FROM ordlisttc WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ol_progr IN" & _
                                     " (SELECT ol_progr FROM ordlist " & _
                                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ol_olprogr = " & dtrRow(0).Item("ec_riga").ToString & ")"
                            i = Me.Execute(strSQL, , cnT)

                        End If

                        strSQL = "DELETE FROM ordlist WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                 " AND ol_olprogr = " & dtrRow(0).Item("ec_riga").ToString
                        i = Me.Execute(strSQL, , cnT)

                        strSQL = "DELETE FROM zzassris WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                 " AND as_progr = " & dtrRow(0).Item("ec_riga").ToString
                        i = Me.Execute(strSQL, , cnT)

                        strSQL = "DELETE FROM zzattivit WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                 " AND at_progr = " & dtrRow(0).Item("ec_riga").ToString
                        i = Me.Execute(strSQL, , cnT)

                    End If

                    ' Children are inserted only if the master exists. The query runs on cnT, so
                    ' it sees a row inserted earlier in this transaction; without a master the
                    ' children are only deleted.
                    strSQL = "SELECT ol_progr FROM ordlist WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                             " AND ol_progr = " & dtrRow(0).Item("ec_riga").ToString
                    dtbTmp = Me.OpenRecordset(strSQL, , cnT)

                    If dtbTmp.Rows.Count > 0 Then

                        ' From here dtrRow holds the CORPOIMP rows, no longer the master; Select
                        ' with empty filter and sort returns every current row, skipping deleted
                        ' ones.
                        dtrRow = ds.Tables("CORPOIMP").Select("", "")
                        If dtrRow.Length > 0 Then

                            For l = 0 To dtrRow.Length - 1

                                ' Composizione della query di inserimento dei dati nella riga di detail
                                strSQL = "INSERT INTO ordlist " & Me.GetQueryInsertField(ds.Tables("CORPOIMP"), "ol_", , "ec_", dtbOrdlist)
                                strValori = Me.GetQueryInsertValue(ds.Tables("CORPOIMP"), dtrRow(l), "ol_", , "ec_", dtbOrdlist)
                                i = Me.Execute(strSQL + " VALUES " + strValori, , cnT)

                                If bModTCO Then

                                    dtrRowTC = ds.Tables("CORPOIMPTC").Select("ec_riga = " & dtrRow(l).Item("ec_riga").ToString)

                                    If dtrRowTC.Length > 0 Then

                                        ' Before the insert, the 24 quantity columns of the
                                        ' child's size row are rebuilt so only one slot holds the
                                        ' child's ec_quant and all others are 0. The slot is
                                        ' xxo_tcindtaglf when that column exists and is not null,
                                        ' else ec_tcindtagl. Example: xxo_tcindtaglf = 3 and
                                        ' ec_quant = 10 give ec_quant03 = 10 and zero in the other
                                        ' 23.
                                        For i = 1 To 24
                                            If (dtrRow(l).Table.Columns.Contains("xxo_tcindtaglf")) Then
                                                If (dtrRow(l).Item("xxo_tcindtaglf").Equals(DBNull.Value) = True) Then
                                                    If i = CLN__STD.NTSCInt(dtrRow(l).Item("ec_tcindtagl")) Then
                                                        dtrRowTC(0).Item("ec_quant" & i.ToString.PadLeft(2, "0"c)) = CLN__STD.NTSCDec(dtrRow(l).Item("ec_quant"))
                                                    Else
                                                        dtrRowTC(0).Item("ec_quant" & i.ToString.PadLeft(2, "0"c)) = 0
                                                    End If
                                                Else

                                                    If i = CLN__STD.NTSCInt(dtrRow(l).Item("xxo_tcindtaglf")) Then
                                                        dtrRowTC(0).Item("ec_quant" & i.ToString.PadLeft(2, "0"c)) = CLN__STD.NTSCDec(dtrRow(l).Item("ec_quant"))
                                                    Else
                                                        dtrRowTC(0).Item("ec_quant" & i.ToString.PadLeft(2, "0"c)) = 0
                                                    End If
                                                End If
                                            Else
                                                If i = CLN__STD.NTSCInt(dtrRow(l).Item("ec_tcindtagl")) Then
                                                    dtrRowTC(0).Item("ec_quant" & i.ToString.PadLeft(2, "0"c)) = CLN__STD.NTSCDec(dtrRow(l).Item("ec_quant"))
                                                Else
                                                    dtrRowTC(0).Item("ec_quant" & i.ToString.PadLeft(2, "0"c)) = 0
                                                End If
                                            End If


                                        Next i

                                        strSQL = "INSERT INTO ordlisttc " & Me.GetQueryInsertField(ds.Tables("CORPOIMPTC"), "ol_", , "ec_", dtbOrdlisttc)
                                        strValori = Me.GetQueryInsertValue(ds.Tables("CORPOTC"), dtrRowTC(0), "ol_", , "ec_", dtbOrdlisttc)
                                        i = Me.Execute(strSQL + " VALUES " + strValori, , cnT)

                                    End If

                                End If

                            Next l

                        End If

                        dtrRow = ds.Tables("ATTIVIT").Select("", "")
                        If dtrRow.Length > 0 Then

                            ' The column list is built once from the ATTIVIT schema and reused;
                            ' each row then becomes its own INSERT with its own values.
                            strSQL = "INSERT INTO zzattivit " & Me.GetQueryInsertField(ds.Tables("ATTIVIT"), "at_", , "at_", dtbAttivit)
                            For l = 0 To dtrRow.Length - 1

                                ' Composizione della query di inserimento dei dati nella riga di detail
                                strValori = Me.GetQueryInsertValue(ds.Tables("ATTIVIT"), dtrRow(l), "at_", , "at_", dtbAttivit)
                                i = Me.Execute(strSQL + " VALUES " + strValori, , cnT)

                            Next l

                        End If

                        dtrRow = ds.Tables("ASSRIS").Select("", "")
                        If dtrRow.Length > 0 Then

                            ' Composizione della query di inserimento dei dati nella riga di detail
                            strSQL = "INSERT INTO zzassris " & Me.GetQueryInsertField(ds.Tables("ASSRIS"), "as_", , "as_", dtbAttivit)
                            For l = 0 To dtrRow.Length - 1

                                strValori = Me.GetQueryInsertValue(ds.Tables("ASSRIS"), dtrRow(l), "as_", , "as_", dtbAttivit)
                                i = Me.Execute(strSQL + " VALUES " + strValori, , cnT)

                            Next l

                        End If

                    End If

                    dtbTmp.Clear()

                End If

            End If

            ' The commit comes before the connection is closed.
            Me.ChiudiTrans()
            cnT.Close()
            ' After a successful save every row becomes Unchanged, so a repeated call finds no
            ' Added or Modified CORPO row and does not insert the master a second time.
            ds.AcceptChanges()

            Return True

        Catch Exc As Exception

            ' On failure the transaction is rolled back only if one is open, the connection is
            ' closed if still open, and the error is rethrown; ds.AcceptChanges is not reached, so
            ' the rows keep their RowState.
            If Me.IsInTrans Then

                Me.AnnullaTrans()

            End If

            If cnT.State = ConnectionState.Open Then
                cnT.Close()
            End If

            Throw New NTSException(CLN__STD.GestError(Exc, Me, strSQL, MyBase.oApp.InfoError))
        End Try
    End Function


    '---------------------------------------------------------------------------------------
    ' Procedure : RiempiTmpTable
    ' DateTime  : 16/10/2009
    ' Author    : 
    ' Purpose   : Riempimento tabella memoria temporanea ttordl
    '---------------------------------------------------------------------------------------
    '
    Public Overridable Function RiempiTmpTable(ByVal strDitta As String, ByVal strTipork As String, ByVal lIIAssris As Integer, ByVal lIIAttivit As Integer, ByVal lIIOrlist As Integer, ByVal lIIOrdl As Integer, ByVal lIIOrlisttc As Integer, ByVal strProgr As String, ByVal bModTCO As Boolean, ByVal bSoloImpegni As Boolean, ByVal bSoloAttivita As Boolean) As Boolean
        ' Copies the ordlist rows of type strTipork whose ol_progr is listed in strProgr into
        ' TTORDL, and optionally size, child, activity and resource rows into the other TT tables,
        ' each stamped with its own instance id. All five tables are reset for those ids before
        ' any copy. strProgr is spliced directly into IN (...), so it must be a non-empty,
        ' comma-separated list of numbers.
        Dim strSQL As String = ""

        Try

            ' Reinizializza le tabelle memoria temporanea
            Me.ResetTblInstId("TTORDL", , lIIOrdl)
            Me.ResetTblInstId("TTORLIST", , lIIOrlist)
            Me.ResetTblInstId("TTATTIVIT", , lIIAttivit)
            Me.ResetTblInstId("TTASSRIS", , lIIAssris)
            Me.ResetTblInstId("TTORLISTTC", , lIIOrlisttc)


            ' Company and instance id are written as literals in the SELECT list; INSERT ...
            ' SELECT matches columns by position, so both column lists must stay in the same
            ' order.
            strSQL = "INSERT INTO TTORDL (codditt, instid, ol_progr, ol_tipork, ol_datord, ol_conto, ol_codart, ol_datcons, ol_magaz, ol_magaz2, ol_unmis, ol_descr, ol_colli, ol_quant, ol_prezzo, ol_scont1, ol_scont2, ol_scont3, ol_codiva, ol_prezvalc, ol_commen, ol_note, ol_controp, ol_stasino, ol_olprogr, ol_magimp, ol_prelist, ol_codcfam, ol_commeca, ol_subcommeca, ol_valore, ol_contocontr, ol_codcena, ol_desint, ol_codvuo, ol_ump, ol_codvalu, ol_stato, ol_ricimp, ol_codclie, ol_lotto, ol_misura1, ol_misura2, ol_misura3, ol_perqta, ol_valorev, ol_scont4, ol_scont5, ol_scont6, ol_fase, ol_datini, ol_datfin, ol_tctaglia, ol_tcindtagl)" & _
                        " SELECT " & CLN__STD.CStrSQL(strDitta) & ", " & CStr(lIIOrdl) & ", ol_progr, ol_tipork, ol_datord, ol_conto, ol_codart, ol_datcons, ol_magaz, ol_magaz2, ol_unmis, ol_descr, ol_colli, ol_quant, ol_prezzo, ol_scont1, ol_scont2, ol_scont3, ol_codiva, ol_prezvalc, ol_commen, ol_note, ol_controp, ol_stasino, ol_olprogr, ol_magimp, ol_prelist, ol_codcfam, ol_commeca, ol_subcommeca, ol_valore, ol_contocontr, ol_codcena, ol_desint, ol_codvuo, ol_ump, ol_codvalu, ol_stato, ol_ricimp, ol_codclie, ol_lotto, ol_misura1, ol_misura2, ol_misura3, ol_perqta, ol_valorev, ol_scont4, ol_scont5, ol_scont6, ol_fase, ol_datini, ol_datfin, ol_tctaglia, ol_tcindtagl FROM ordlist WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ol_tipork = " & CLN__STD.CStrSQL(strTipork) & " AND ol_progr IN (" & strProgr & ")"
            Me.Execute(strSQL)

            If bModTCO Then

                ' ordlisttc is joined to ordlist only to apply the same company, type and
                ' progressive filter as TTORDL, so size rows whose ordlist row has another type
                ' are not copied.
                strSQL = "INSERT INTO TTORLISTTC (instid, codditt, ol_progr, " & _
                        " ol_quant01, ol_quant02, ol_quant03, ol_quant04, ol_quant05, ol_quant06, ol_quant07," & _
                        " ol_quant08, ol_quant09, ol_quant10, ol_quant11, ol_quant12, ol_quant13, ol_quant14," & _
                        " ol_quant15, ol_quant16, ol_quant17, ol_quant18, ol_quant19, ol_quant20, ol_quant21," & _
                        " ol_quant22, ol_quant23, ol_quant24)" & _
                        " SELECT " & lIIOrlisttc & ", " & CLN__STD.CStrSQL(strDitta) & ", ordlisttc.ol_progr, " & _
                        "ol_quant01, ol_quant02, ol_quant03, ol_quant04, ol_quant05, ol_quant06, ol_quant07," & _
                        " ol_quant08, ol_quant09, ol_quant10, ol_quant11, ol_quant12, ol_quant13, ol_quant14," & _
                        " ol_quant15, ol_quant16, ol_quant17, ol_quant18, ol_quant19, ol_quant20, ol_quant21," & _
                        " ol_quant22, ol_quant23, ol_quant24" & _
                        " FROM ordlisttc INNER JOIN ordlist ON ordlist.codditt = ordlisttc.codditt AND " & _
                        "ordlist.ol_progr = ordlisttc.ol_progr " & _
                        "WHERE ordlist.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ordlist.ol_tipork = " & CLN__STD.CStrSQL(strTipork) & " AND ordlist.ol_progr IN (" & strProgr & ")"
                Me.Execute(strSQL)

            End If

            ' Children, activities and resources are copied only for type 'H'; other types get
            ' just TTORDL and, with bModTCO, TTORLISTTC.
            If strTipork = "H" Then

                If bSoloImpegni Then

                    ' Children are the type 'Y' rows whose ol_olprogr is in strProgr; they go to
                    ' TTORLIST under lIIOrlist.
                    strSQL = "INSERT INTO TTORLIST (codditt, instid, ol_progr, ol_tipork, ol_datord, ol_conto, ol_codart, ol_datcons, ol_magaz, ol_magaz2, ol_unmis, ol_descr, ol_colli, ol_quant, ol_prezzo, ol_scont1, ol_scont2, ol_scont3, ol_codiva, ol_prezvalc, ol_commen, ol_note, ol_controp, ol_stasino, ol_olprogr, ol_magimp, ol_prelist, ol_codcfam, ol_commeca, ol_subcommeca, ol_valore, ol_contocontr, ol_codcena, ol_desint, ol_codvuo, ol_ump, ol_codvalu, ol_stato, ol_ricimp, ol_codclie, ol_lotto, ol_misura1, ol_misura2, ol_misura3, ol_perqta, ol_valorev, ol_scont4, ol_scont5, ol_scont6, ol_fase, ol_datini, ol_datfin, ol_tctaglia, ol_tcindtagl)" & _
                            " SELECT " & CLN__STD.CStrSQL(strDitta) & ", " & CStr(lIIOrlist) & ", ol_progr, ol_tipork, ol_datord, ol_conto, ol_codart, ol_datcons, ol_magaz, ol_magaz2, ol_unmis, ol_descr, ol_colli, ol_quant, ol_prezzo, ol_scont1, ol_scont2, ol_scont3, ol_codiva, ol_prezvalc, ol_commen, ol_note, ol_controp, ol_stasino, ol_olprogr, ol_magimp, ol_prelist, ol_codcfam, ol_commeca, ol_subcommeca, ol_valore, ol_contocontr, ol_codcena, ol_desint, ol_codvuo, ol_ump, ol_codvalu, ol_stato, ol_ricimp, ol_codclie, ol_lotto, ol_misura1, ol_misura2, ol_misura3, ol_perqta, ol_valorev, ol_scont4, ol_scont5, ol_scont6, ol_fase, ol_datini, ol_datfin, ol_tctaglia, ol_tcindtagl FROM ordlist WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ol_tipork = 'Y' AND ol_olprogr IN (" & strProgr & ")"
                    Me.Execute(strSQL)

                    If bModTCO Then

                        ' The children's size rows are chosen through TTORLIST with instid
                        ' lIIOrlist, so this must run after the insert above; they share the
                        ' lIIOrlisttc instance with the masters' size rows.
                        strSQL = "INSERT INTO TTORLISTTC (instid, codditt, ol_progr, ol_quant01, ol_quant02, ol_quant03, ol_quant04, ol_quant05, ol_quant06, ol_quant07," & _
                                " ol_quant08, ol_quant09, ol_quant10, ol_quant11, ol_quant12, ol_quant13, ol_quant14," & _
                                " ol_quant15, ol_quant16, ol_quant17, ol_quant18, ol_quant19, ol_quant20, ol_quant21," & _
                                " ol_quant22, ol_quant23, ol_quant24)" & _
                                " SELECT " & lIIOrlisttc & ", " & CLN__STD.CStrSQL(strDitta) & ", ordlisttc.ol_progr, " & _
                                "ol_quant01, ol_quant02, ol_quant03, ol_quant04, ol_quant05, ol_quant06, ol_quant07," & _
                                " ol_quant08, ol_quant09, ol_quant10, ol_quant11, ol_quant12, ol_quant13, ol_quant14," & _
                                " ol_quant15, ol_quant16, ol_quant17, ol_quant18, ol_quant19, ol_quant20, ol_quant21," & _
                                " ol_quant22, ol_quant23, ol_quant24" & _
                                " FROM ordlisttc WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ol_progr IN ( SELECT ol_progr FROM TTORLIST " & _
                                " WHERE instid = " & lIIOrlist & " AND codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ol_tipork = 'Y')"
                        Me.Execute(strSQL)

                    End If

                End If

                If bSoloAttivita Then

                    ' Activities and resources are selected by at_progr and as_progr in strProgr,
                    ' the masters' progressives, with no type filter.
                    strSQL = "INSERT INTO TTATTIVIT (codditt, instid, at_progr, at_fase, at_coddb, at_codlavo, at_idproj, at_tempattpr, at_tempesepr, at_tempattees, at_tempesees, at_flevas, at_dtminima, at_suolprogr, at_sufase, at_relazsuc, at_qtapr, at_qtaes, at_datcons, at_terzista, at_sutipork, at_suanno, at_suserie, at_sunumord, at_suriga, at_note)" & _
                            " SELECT " & CLN__STD.CStrSQL(strDitta) & ", " & CStr(lIIAttivit) & ", at_progr, at_fase, at_coddb, at_codlavo, at_idproj, at_tempattpr, at_tempesepr, at_tempattees, at_tempesees, at_flevas, at_dtminima, at_suolprogr, at_sufase, at_relazsuc, at_qtapr, at_qtaes, at_datcons, at_terzista, at_sutipork, at_suanno, at_suserie, at_sunumord, at_suriga, at_note FROM zzattivit WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND at_progr IN (" & strProgr & ")"
                    Me.Execute(strSQL)

                    strSQL = "INSERT INTO TTASSRIS (codditt, instid, as_progr, as_fase, as_codcent, as_percent, as_valore, as_valmo, as_controp, as_contocontr, as_codcena, as_cmacora, as_pagaora, as_pagaoratt, as_cmacoratt)" & _
                            " SELECT " & CLN__STD.CStrSQL(strDitta) & ", " & CStr(lIIAssris) & ", as_progr, as_fase, as_codcent, as_percent, as_valore, as_valmo, as_controp, as_contocontr, as_codcena, as_cmacora, as_pagaora, as_pagaoratt, as_cmacoratt FROM zzassris WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND as_progr IN (" & strProgr & ")"
                    Me.Execute(strSQL)

                End If

            End If

            Return True

        Catch Exc As Exception

            Throw New NTSException(CLN__STD.GestError(Exc, Me, strSQL, MyBase.oApp.InfoError))
        End Try
    End Function


    '---------------------------------------------------------------------------------------
    ' Procedure     : AggiornaLLC
    ' DateTime      :
    ' Author        :
    ' Purpose       : Recupera livello minimo dell'articolo o della fase
    '---------------------------------------------------------------------------------------
    '
    Public Overridable Function AggiornaLLC(ByVal dtrRow As DataRow, ByRef dttOut As DataTable) As Boolean
        ' Reads the minimum level into a one-column table named xx_livmindb: from artico when the
        ' row's ec_fase is 0, otherwise from artfasi for that article and phase, the same choice
        ' strMainQuery makes for xxo_livmindb. The row must have ec_fase, ec_codart and codditt
        ' columns. dttOut is empty when no record matches; the function returns True or throws.
        Dim strSQL As String = ""

        Try

            If CLN__STD.NTSCInt(dtrRow("ec_fase")) = 0 Then
                strSQL = "SELECT ar_livmindb AS xx_livmindb FROM artico WHERE ar_codart = " & _
                          CLN__STD.CStrSQL(dtrRow("ec_codart")) & " AND codditt = " & CLN__STD.CStrSQL(dtrRow("codditt"))
            Else
                strSQL = "SELECT af_livmindb AS xx_livmindb FROM artfasi WHERE af_codart = " & _
                          CLN__STD.CStrSQL(dtrRow("ec_codart")) & " AND af_fase = " & _
                          CLN__STD.CStrSQL(dtrRow("ec_fase")) & " AND codditt = " & CLN__STD.CStrSQL(dtrRow("codditt"))
            End If

            dttOut = Me.OpenRecordset(strSQL)

            Return True
        Catch Exc As Exception

            Throw New NTSException(CLN__STD.GestError(Exc, Me, strSQL, MyBase.oApp.InfoError))
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure     : GetFornEMagazFromCicli
    ' Purpose       : Recupera fornitore e magazzino di produzione dal ciclo della fase
    '---------------------------------------------------------------------------------------
    '
    Public Overridable Function GetFornEMagazFromCicli(ByVal strDitta As String, ByVal strCoddb As String, ByVal nFase As Integer, _
                                                       ByVal strDtVal As String, ByRef lForn As Integer, ByRef nMagprod As Integer) As Boolean
        ' Finds, in the cicli row for strCoddb and nFase valid on strDtVal, the account and
        ' warehouse to use.
        Dim dtbTMP As New DataTable
        Dim strSQL As String = ""

        Try

            ' Both outputs are reset first, so they stay 0 when nothing matches.
            lForn = 0
            nMagprod = 0

            ' Validity is inclusive at both ends: dd_dtinval <= date <= dd_dtfival. The INNER
            ' JOINs require the cycle's center in tabcent and that center's tb_magterz in tabmaga;
            ' a cycle lacking either yields no row. Only the first returned row is used.
            strSQL = "SELECT dd_codcent, dd_magcent, dd_magtran, tabcent.tb_magterz, tabmaga.tb_magconto  " & _
                     " FROM cicli INNER JOIN tabcent ON cicli.codditt = tabcent.codditt " & _
                     " AND cicli.dd_codcent = tabcent.tb_codcent " & _
                     " INNER JOIN tabmaga ON tabcent.codditt = tabmaga.codditt " & _
                     " AND tabcent.tb_magterz = tabmaga.tb_codmaga" & _
                     " WHERE cicli.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND dd_coddb = " & CLN__STD.CStrSQL(strCoddb) & _
                     " AND dd_fase = " & nFase.ToString & _
                     " AND dd_dtinval <= " & CLN__STD.CDataSQL(strDtVal) & _
                     " AND dd_dtfival >= " & CLN__STD.CDataSQL(strDtVal)
            dtbTMP = Me.OpenRecordset(strSQL)

            If dtbTMP.Rows.Count > 0 Then

                ' lForn is the tb_magconto of the warehouse named by the center's tb_magterz.
                lForn = CLN__STD.NTSCInt(dtbTMP.Rows(0).Item("tb_magconto"))

                ' Warehouse precedence: dd_magtran if non-zero, else dd_magcent, and if that is
                ' also 0, tb_magterz. Example: dd_magtran 0, dd_magcent 0, tb_magterz 7 give
                ' nMagprod 7; dd_magtran 4 gives 4 whatever the others hold.
                If CLN__STD.NTSCInt(dtbTMP.Rows(0).Item("dd_magtran")) = 0 Then
                    nMagprod = CLN__STD.NTSCInt(dtbTMP.Rows(0).Item("dd_magcent"))
                Else
                    nMagprod = CLN__STD.NTSCInt(dtbTMP.Rows(0).Item("dd_magtran"))
                End If

                If nMagprod = 0 Then
                    nMagprod = CLN__STD.NTSCInt(dtbTMP.Rows(0).Item("tb_magterz"))
                End If

            End If

            Return True

        Catch Exc As Exception

            Throw New NTSException(CLN__STD.GestError(Exc, Me, strSQL, MyBase.oApp.InfoError))
        Finally
            ' The work table is emptied on both the normal and the error path; the ByRef outputs
            ' are already set by then.
            dtbTMP.Clear()
        End Try
    End Function


End Class
