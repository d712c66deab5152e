' Data-access functions of the partial class CLDVEBOLL, each building SQL text by concatenation
' for the company code it receives and running it through OpenRecordset or Execute against
' DBTIPO.DBAZI. Read methods hand results back as a return value, through a ByRef DataTable or
' DataSet, or by overwriting a ByRef argument. The Nufe_Apri methods first drop any earlier table
' of the same name from the caller's DataSet. Nufe_AggiornaFtElettr is the only writer, issuing
' one UPDATE on FEMOVMAG per input row. Every method catches exceptions, passes them to GestErr
' and returns False, 0 or an empty string instead of rethrowing.
Option Strict Off
Option Explicit On

Imports System.Data.Common
Imports Microsoft.VisualBasic
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU


#Region "Funzioni aggiunte per Fatture Elettroniche v.2.1.9"

    ''' <summary>
    ''' Loads into dsOut, as table FEDATIDDT, the rows whose dd_tipork, dd_anno, dd_serie and
    ''' dd_numdoc match the tm_ fields of dtrFt. Returns True on success and False after GestErr on
    ''' any error.
    ''' </summary>
    Public Overridable Function Nufe_ApriDatiddtFattElettr(ByVal strDitta As String, ByVal dtrFt As DataRow, ByRef dsOut As DataSet) As Boolean
        Nufe_ApriDatiddtFattElettr = False
        Dim strSQL As String = ""
        Dim dtr As DataRow
        Try
            ' Dropping the old FEDATIDDT table first means dsOut holds only the rows for the
            ' document passed in this call, with none left over from an earlier call.
            If dsOut.Tables.Contains("FEDATIDDT") Then
                dsOut.Tables.Remove("FEDATIDDT")
                dsOut.AcceptChanges()
            End If
            dtr = dtrFt
            strSQL = " SELECT fedatiddt.*" _
                   & " FROM FEDATIDDT" _
                   & " WHERE fedatiddt.codditt = " & CStrSQL(strDitta) _
                   & " And fedatiddt.dd_tipork = " & CStrSQL(dtr("tm_tipork")) _
                   & " And fedatiddt.dd_anno = " & CStr(NTSCInt(dtr("tm_anno"))) _
                   & " And fedatiddt.dd_serie = " & CStrSQL(dtr("tm_serie")) _
                   & " And fedatiddt.dd_numdoc = " & CStr(NTSCInt(dtr("tm_numdoc")))
            ' OpenRecordset returns the DataSet that replaces the caller's ByRef reference.
            dsOut = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "FEDATIDDT", dsOut)
            Nufe_ApriDatiddtFattElettr = True
        Catch ex As Exception
            GestErr(ex, Me, "")
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Loads into dsOut, as table MOVORD, the order lines of account tm_conto that qualify for the
    ''' document in dtrFt. The VAT rate, account and td_tipobf from the joined tables come back as
    ''' xx_aliq, xx_conto and xx_tipobf.
    ''' </summary>
    Public Overridable Function Nufe_ApriDatiOrdine(ByVal strDitta As String, ByVal dtrFt As DataRow, ByVal nValuta As Integer, ByVal strScorpo As String, ByVal bNoEvasioneOrdSospesi As Boolean, ByVal nGiorniConsegnaPrev_FE As Integer, ByRef dsOut As DataSet) As Boolean
        Nufe_ApriDatiOrdine = False
        Dim strSQL As String = ""
        Try
            If dsOut.Tables.Contains("MOVORD") Then
                dsOut.Tables.Remove("MOVORD")
                dsOut.AcceptChanges()
            End If
            ' The order type follows the document type: a tm_tipork of "-" selects orders of type
            ' 'O' or '#', and any other value selects type 'R'. The header must not have td_flevas
            ' 'S' and the line must have mo_flevas 'C'. The order date must be no later than
            ' tm_datadoc, and the currency and td_scorpo must equal nValuta and strScorpo.
            strSQL = " SELECT movord.*, tabciva.tb_aliq as xx_aliq, testord.td_conto as xx_conto, testord.td_tipobf as xx_tipobf" _
                   & " FROM MOVORD" _
                   & " INNER JOIN TESTORD ON testord.codditt = movord.codditt and testord.td_tipork = movord.mo_tipork " _
                   & " and testord.td_anno = movord.mo_anno and testord.td_serie = movord.mo_serie and testord.td_numord = movord.mo_numord " _
                   & " LEFT JOIN TABCIVA ON tabciva.tb_codciva = movord.mo_codiva " _
                   & " WHERE testord.codditt = " & CStrSQL(strDitta) _
                   & If(NTSCStr(dtrFt.Item("tm_tipork")) = "-", " and (testord.td_tipork = 'O' OR testord.td_tipork = '#') ", " and testord.td_tipork = 'R'") _
                   & " and testord.td_flevas <> 'S' " _
                   & " and testord.td_conto = " & CStr(NTSCInt(dtrFt("tm_conto"))) _
                   & " and testord.td_datord <= " & CDataSQL(dtrFt("tm_datadoc")) _
                   & " and movord.mo_flevas = 'C' " _
                   & " and testord.td_valuta = " & CStr(nValuta) _
                   & " and testord.td_scorpo = " & CStrSQL(strScorpo)

            ' -999999999 switches off the delivery-date filter. Any other value keeps lines whose
            ' mo_datconsor is on or after today minus that many days: 30 keeps lines due from 30
            ' days ago onward, while a negative value moves the bound into the future.
            If nGiorniConsegnaPrev_FE <> -999999999 Then
                strSQL = String.Concat(strSQL, " and movord.mo_datconsor >= ", CDataSQL(Today.AddDays(-nGiorniConsegnaPrev_FE)))
            End If

            ' With bNoEvasioneOrdSospesi set, headers whose td_sospeso is anything other than 'N'
            ' are left out.
            If bNoEvasioneOrdSospesi Then
                strSQL += " and testord.td_sospeso = 'N' "
            End If

            dsOut = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "MOVORD", dsOut)
            Nufe_ApriDatiOrdine = True
        Catch ex As Exception
            GestErr(ex, Me, "")
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Writes back to FEMOVMAG the values carried in each row's xx_fe columns, one UPDATE per row
    ''' of dttFemovmag. The target row is keyed by strDitta plus xx_fetipork, xx_feanno, xx_feserie,
    ''' xx_fenumdoc and xx_feriga.
    ''' </summary>
    Public Overridable Function Nufe_AggiornaFtElettr(ByVal strDitta As String,
                                                      ByVal dttFemovmag As DataTable) As Boolean
        Nufe_AggiornaFtElettr = False
        Dim strSQL As String = ""
        Try
            For Each dtrFemovmag As DataRow In dttFemovmag.Rows
                ' For xx_fetipork "-" the SET list also includes mm_codartbus, mm_desart and
                ' mm_fasebus. The first conditional part ends with ", " so that mm_codivabus
                ' follows correctly. For any other type only mm_codivabus and mm_contropbus
                ' change.
                strSQL = " UPDATE FEMOVMAG" _
                       & " SET " _
                       & If(NTSCStr(dtrFemovmag("xx_fetipork")) = "-",
                         String.Concat(
                         " mm_codartbus = ", CStrSQL(NTSCStr(dtrFemovmag("xx_fecodart"))),
                         ",  mm_desart = ", CStrSQL(NTSCStr(dtrFemovmag("xx_fedesart"))), ", "),
                         "") _
                       & " mm_codivabus = " & CStr(NTSCInt(dtrFemovmag("xx_fecodiva"))) _
                       & ",  mm_contropbus = " & CStr(NTSCInt(dtrFemovmag("xx_fecontrop"))) _
                       & If(NTSCStr(dtrFemovmag("xx_fetipork")) = "-",
                         String.Concat(
                         ", mm_fasebus = ", CStr(NTSCInt(dtrFemovmag("xx_fefase")))),
                         "") _
                       & " WHERE femovmag.codditt = " & CStrSQL(strDitta) _
                       & " and femovmag.mm_tipork = " & CStrSQL(NTSCStr(dtrFemovmag("xx_fetipork"))) _
                       & " and femovmag.mm_anno = " & CStr(NTSCInt(dtrFemovmag("xx_feanno"))) _
                       & " and femovmag.mm_serie = " & CStrSQL(NTSCStr(dtrFemovmag("xx_feserie"))) _
                       & " and femovmag.mm_numdoc = " & CStr(NTSCInt(dtrFemovmag("xx_fenumdoc"))) _
                       & " and femovmag.mm_riga = " & CStr(NTSCInt(dtrFemovmag("xx_feriga")))
                ' Each statement runs as soon as it is built. An exception on one row therefore
                ' ends the loop there and the method returns False, while the rows before it have
                ' already been executed.
                Me.Execute(strSQL)
            Next
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Finds, for size table nCodTagl, the first of the columns tb_dest01 to tb_dest24 that is
    ''' neither NULL nor empty. Its two-digit index comes back as xx_taglia and its text as xx_dest
    ''' in dttOut.
    ''' </summary>
    Public Overridable Function Nufe_TrovaPrimaTagliaArticoloTC(ByVal strDitta As String,
                                                                ByVal nCodTagl As Integer,
                                                                ByRef dttOut As DataTable) As Boolean
        Nufe_TrovaPrimaTagliaArticoloTC = False
        Dim strSQL As String = ""
        Dim i As Integer = 0

        Try
            ' The CASE branches are tested in order from 01 to 24, so the lowest filled column
            ' wins. With tb_dest01 empty and tb_dest02 = 'X', the row gives xx_taglia '02' and
            ' xx_dest 'X'; with all 24 empty, both are ''.
            strSQL = " SELECT case "
            For i = 1 To 24
                strSQL = String.Concat(strSQL, " when ISNULL(tb_dest", i.ToString("00"), ", '') <> '' then '", i.ToString("00"), "'")
            Next i
            strSQL += " else '' end as xx_taglia, " _
                    & " case "
            ' The second CASE repeats the same tests in the same order to return the value instead
            ' of the index, which keeps the two output columns pointing at the same size.
            For i = 1 To 24
                strSQL = String.Concat(strSQL, " when ISNULL(tb_dest", i.ToString("00"), ", '') <> '' then tb_dest", i.ToString("00"))
            Next i
            strSQL = String.Concat(strSQL, " else '' end as xx_dest" _
                                         , " FROM TABTAGL" _
                                         , " WHERE tabtagl.codditt = ", CStrSQL(strDitta), " And tabtagl.tb_codtagl = ", CStr(nCodTagl))

            dttOut = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the lowest tb_codpaga whose tb_modpagafe equals strModpagaFE, or 0 when none
    ''' matches. An exception also ends with 0, because that is the default of the Integer result.
    ''' </summary>
    Public Overridable Function Nufe_GetFirstCodpagaFe(ByVal strModpagaFE As String) As Integer
        Dim strSQL As String = ""
        Dim dttOut As New DataTable
        Try
            strSQL = String.Concat("SELECT TOP 1 tb_codpaga ", _
                                   " FROM tabpaga" &
                                   " WHERE tb_modpagafe = ", CStrSQL(strModpagaFE), _
                                   " ORDER BY tb_codpaga")
            dttOut = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)
            If dttOut.Rows.Count > 0 Then
                Return NTSCInt(dttOut.Rows(0)("tb_codpaga"))
            End If
            Return 0
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' Finally clears the table on every path, including after both Return statements.
            dttOut.Clear()
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Resolves a barcode to an article code. strCodart goes in as the barcode; when a barcode row
    ''' matches, it is overwritten with that row's bc_codart and True is returned. Otherwise
    ''' strCodart is left as passed and False is returned.
    ''' </summary>
    Public Overridable Function Nufe_TrovaArticoloDaBarcode(ByVal strDitta As String,
                                                            ByRef strCodart As String) As Boolean

        Dim strSQL As String = ""
        Dim dttOut As New DataTable

        Try
            ' Both sides are upper-cased, so the comparison ignores case. Only the first matching
            ' row is read.
            strSQL = "SELECT bc_codart" _
                     & " FROM barcode" _
                     & " WHERE codditt = " & CStrSQL(strDitta) _
                     & " AND UPPER(bc_code) = " & CStrSQL(CStr(strCodart.ToUpper))

            dttOut = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)

            If dttOut.Rows.Count = 0 Then
                Return False
            Else
                strCodart = NTSCStr(dttOut.Rows(0)("bc_codart"))

                Return True
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        Finally
            dttOut.Clear()
            dttOut.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Returns True when tabappa has at least one row for nCodappa belonging either to account
    ''' nConto or to account 0. Those rows stay in dttOut for the caller to read the descriptive
    ''' fields; an error returns False.
    ''' </summary>
    Public Overridable Function ControllaAppalto(ByVal nCodappa As Integer, ByVal nConto As Integer, ByRef dttOut As DataTable, ByVal strDitta As String) As Boolean
        ControllaAppalto = False
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT tb_desappa, tb_idcup, tb_idcig, tb_riford, tb_datainival, tb_datafinval, tb_chiuso, tb_datord" _
             & " FROM tabappa" _
             & " WHERE codditt = " & CStrSQL(strDitta) _
             & " AND tb_conto IN (" & nConto & " , 0 )" _
             & " AND tb_codappa = " & nCodappa


            dttOut = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)

            If dttOut.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Returns in dttOut the td_codappa, td_cig, td_cup, td_riferimpa and td_datordpa header fields
    ''' of the order identified by type, year, series and number. True only means the query ran, so
    ''' the caller must check dttOut for a row.
    ''' </summary>
    Public Overridable Function ControllaDatiAppaltoInOrdine(ByVal strDitta As String, ByVal strTipork As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT td_codappa, td_cig, td_cup, td_riferimpa, td_datordpa" & _
                     " FROM testord" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND td_tipork = " & CStrSQL(strTipork) & _
                     " AND td_anno = " & lAnno & _
                     " AND td_serie = " & CStrSQL(strSerie) & _
                     " AND td_numord = " & lNumord

            dttOut = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Performs the same lookup as ControllaDatiAppaltoInOrdine, but on testprb with the number
    ''' matched against tm_numdoc. The caller still checks dttOut for a row, since True only reports
    ''' that the query ran.
    ''' </summary>
    Public Overridable Function ControllaDatiAppaltoInNotaDiPrelievo(ByVal strDitta As String, ByVal strTipork As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT tm_codappa, tm_cig, tm_cup, tm_riferimpa, tm_datordpa" & _
                     " FROM testprb" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND tm_tipork = " & CStrSQL(strTipork) & _
                     " AND tm_anno = " & lAnno & _
                     " AND tm_serie = " & CStrSQL(strSerie) & _
                     " AND tm_numdoc = " & lNumord & _
                     " ORDER BY codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc"

            dttOut = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns mo_scontv of one order line identified by type, year, series, number and line. The
    ''' result is 0 when the line is absent or the query fails, because it is set to 0 before the
    ''' Try.
    ''' </summary>
    Public Overridable Function TrovaScontoValoreDaOrdine(ByVal strDitta As String, ByVal strTipoRk As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lRiga As Integer) As Decimal
        Dim strSQL As String
        Dim dttOut As DataTable
        Dim dtrOut As DataRow
        TrovaScontoValoreDaOrdine = 0
        Try

            strSQL = "SELECT mo_scontv" & _
                    " FROM movord " & _
                    " WHERE codditt = " & CStrSQL(strDitta) & _
                    "   AND mo_tipork = " & CStrSQL(strTipoRk) & _
                    "   AND mo_anno = " & lAnno & _
                    "   AND mo_serie = " & CStrSQL(strSerie) & _
                    "   AND mo_numord = " & lNum & _
                    "   AND mo_riga = " & lRiga
            dttOut = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)

            If dttOut.Rows.Count > 0 Then
                dtrOut = dttOut.Rows(0)
                TrovaScontoValoreDaOrdine = NTSCDec(dtrOut("mo_scontv"))
                Exit Function
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Counterpart of TrovaScontoValoreDaOrdine that reads mm_scontv from movprb, matching the
    ''' document number on mm_numdoc; it also yields 0 when no row is found or on error.
    ''' </summary>
    Public Overridable Function TrovaScontoValoreDaNotaPrelievo(ByVal strDitta As String, ByVal strTipoRk As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lRiga As Integer) As Decimal
        Dim strSQL As String
        Dim dttOut As DataTable
        Dim dtrOut As DataRow
        TrovaScontoValoreDaNotaPrelievo = 0
        Try

            strSQL = "SELECT mm_scontv" & _
                    " FROM movprb " & _
                    " WHERE codditt = " & CStrSQL(strDitta) & _
                    "   AND mm_tipork = " & CStrSQL(strTipoRk) & _
                    "   AND mm_anno = " & lAnno & _
                    "   AND mm_serie = " & CStrSQL(strSerie) & _
                    "   AND mm_numdoc = " & lNum & _
                    "   AND mm_riga = " & lRiga
            dttOut = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)

            If dttOut.Rows.Count > 0 Then
                dtrOut = dttOut.Rows(0)
                TrovaScontoValoreDaNotaPrelievo = NTSCDec(dtrOut("mm_scontv"))
                Exit Function
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' True only when nControp is a tabcove code whose tb_concove is a positive account found in
    ''' anagra with an_accperi = 'S'. A zero code returns False without querying.
    ''' </summary>
    Public Overridable Function ContoContropartitaGestitoaCompetenzaEconomica(ByVal strDitta As String, ByVal nControp As Integer) As Boolean
        ContoContropartitaGestitoaCompetenzaEconomica = False
        Dim strSQL As String = ""
        Try
            If nControp = 0 Then Return False

            strSQL = String.Concat("SELECT tb_codcove ", _
                                   "FROM tabcove " & _
                                   "INNER JOIN anagra ON tabcove.codditt = anagra.codditt " & _
                                                                    "AND tabcove.tb_concove = anagra.an_conto " & _
                                   "WHERE tabcove.codditt = ", CStrSQL(strDitta), " ", _
                                   "AND tb_codcove = ", CStr(nControp), " AND tb_concove > 0 AND an_accperi = 'S'")

            Dim dttOut As DataTable = OpenRecordset(strSQL, DBTIPO.DBAZI)

            If dttOut.Rows.Count > 0 Then Return True

            Return False

        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' dtrR must carry codditt, et_tipork, et_anno, et_serie and et_numdoc. Returns True when any
    ''' movmag line refers to that document through mm_actipo, mm_acanno, mm_acserie and mm_acnum;
    ''' otherwise, and also on error, it returns False.
    ''' </summary>
    Public Overridable Function DocumentoDiAccontoEvaso(ByVal dtrR As DataRow) As Boolean
        DocumentoDiAccontoEvaso = False
        Dim strSQL As String = ""
        Try
            With dtrR
                ' TOP 1 is enough because only the existence of a referencing line matters, not
                ' which line it is.
                strSQL = "SELECT TOP 1 mm_tipork" _
                 & " FROM movmag" _
                 & " WHERE codditt = " _
                 & CStrSQL(NTSCStr(.Item("codditt"))) _
                 & " AND mm_actipo = " & CStrSQL(NTSCStr(.Item("et_tipork"))) _
                 & " AND mm_acanno = " & NTSCInt(.Item("et_anno")) _
                 & " AND mm_acserie = " & CStrSQL(NTSCStr(.Item("et_serie"))) _
                 & " AND mm_acnum = " & NTSCInt(.Item("et_numdoc")) _
                 & " ORDER BY codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga"
                Dim dttOut As DataTable = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)
                If dttOut.Rows.Count > 0 Then
                    DocumentoDiAccontoEvaso = True
                Else
                    DocumentoDiAccontoEvaso = False
                End If
            End With
        Catch ex As Exception
            GestErr(ex, Me, "")
            DocumentoDiAccontoEvaso = False
        End Try
    End Function

    ''' <summary>
    ''' Sums the stock, ordered, committed and reserved quantities of one size column from lotcprotc
    ''' for an article in a warehouse. It returns the stock and passes the other three totals back
    ''' through the ByRef optional arguments.
    ''' </summary>
    Public Overridable Function TrovaEsistDaLotproTC(ByVal strDitta As String, ByVal strCodart As String, ByVal nCodmaga As Integer, ByVal nIndiceTaglia As Integer, Optional ByVal lCommeca As Integer = 0, Optional ByVal lLotto As Integer = 0, Optional ByVal nFase As Integer = 0, Optional ByVal strUbicaz As String = " ", Optional ByRef dOrdin As Decimal = Nothing, Optional ByRef dImpeg As Decimal = Nothing, Optional ByRef dPrenot As Decimal = Nothing) As Decimal
        '
        ' Ver      Data         Descrizione
        ' 16.00	   10/07/2014   Sommo giacenze da taglie
        '
        TrovaEsistDaLotproTC = 0
        Dim strSQL As String = ""
        Dim ds As New DataSet
        Dim dEsist As Decimal = 0
        Dim strTaglia As String = ""
        Dim strMagazzini As String = ""

        Try
            ' The ByRef totals are zeroed first, so the caller gets 0 for them when nothing is
            ' found or an error occurs.
            dOrdin = 0 : dImpeg = 0 : dPrenot = 0
            ' An empty location is normalised to a single space, which is the value that means "no
            ' location filter" further down.
            If strUbicaz = "" Then strUbicaz = " "

            ' The size index selects the column suffix: index 3 reads apt_esist03, apt_ordin03,
            ' apt_impeg03 and apt_prenot03.
            strTaglia = nIndiceTaglia.ToString("00")
            strMagazzini = nCodmaga.ToString
            ' Reads the mgautoconf warehouse joined with its tabmaga row, to decide whether
            ' another warehouse should be counted together with nCodmaga.
            strSQL = "SELECT mc_mgauto, tb_magass" &
                    " FROM mgautoconf " &
                    "  INNER JOIN tabmaga ON mgautoconf.codditt = tabmaga.codditt " &
                    "AND mc_mgauto = tb_codmaga" &
                    " WHERE mgautoconf.codditt = " & CStrSQL(strDitta)
            Dim dttMgAuto As DataTable = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)
            If dttMgAuto.Rows.Count > 0 Then
                ' Only the first returned row is checked. When its tb_magass equals nCodmaga and
                ' the ConsideraEsistenzaMagAssimilati setting is on, its mc_mgauto is added to the
                ' IN list: nCodmaga 1 with mc_mgauto 5 gives "1, 5".
                If NTSCInt(dttMgAuto.Rows(0)("tb_magass")) = nCodmaga Then
                    If CBool(GetSettingBus("BSMDCONF", "OPZIONI", ".", "ConsideraEsistenzaMagAssimilati", "0", ".", "0")) Then
                        strMagazzini &= ", " & NTSCInt(dttMgAuto.Rows(0)("mc_mgauto"))
                    End If
                End If
            End If

            strSQL = String.Concat("SELECT Sum(apt_esist", strTaglia, ") As Esist, " _
                                    , "Sum(apt_ordin", strTaglia, ") As Ordin, " _
                                    , " Sum(apt_impeg", strTaglia, ") As Impegn," _
                                    , " Sum(apt_prenot", strTaglia, ") As Prenot" _
                                 , " FROM lotcprotc" _
                                 , " WHERE codditt = ", CStrSQL(strDitta) _
                                 , " AND apt_codart = ", CStrSQL(strCodart) _
                                 , " AND apt_magaz IN (", strMagazzini, ")")
            ' lCommeca, lLotto and nFase narrow the sums only when they are nonzero, and the
            ' location only when it is not the single space. With the defaults, the sums therefore
            ' cover all of them.
            If lCommeca <> 0 Then
                strSQL = String.Concat(strSQL, " AND apt_commeca = ", lCommeca.ToString)
            End If
            If lLotto <> 0 Then
                strSQL = String.Concat(strSQL, " AND apt_lotto = ", lLotto.ToString)
            End If
            If nFase <> 0 Then
                strSQL = String.Concat(strSQL, " AND apt_fase = ", nFase.ToString)
            End If
            If strUbicaz <> " " Then
                strSQL = String.Concat(strSQL, " AND apt_ubicaz = ", CStrSQL(strUbicaz))
            End If
            ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "LOTCPROTC", Nothing)
            ' A SUM without GROUP BY returns one row even when no stock row matches, so the totals
            ' are always read from that single row.
            If ds.Tables("LOTCPROTC").Rows.Count > 0 Then
                With ds.Tables("LOTCPROTC").Rows(0)
                    dEsist = NTSCDec(.Item("Esist"))
                    dOrdin = NTSCDec(.Item("Ordin"))
                    dImpeg = NTSCDec(.Item("Impegn"))
                    dPrenot = NTSCDec(.Item("Prenot"))
                End With
            End If
            TrovaEsistDaLotproTC = dEsist
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ds.Clear()
            ds.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns the text of column tb_dest plus the two-digit nIndiceTaglia of size table nCodtagl,
    ''' so index 7 reads tb_dest07. Returns an empty string when the table row is missing or the
    ''' query fails.
    ''' </summary>
    Public Overridable Function TrovaDesTagliadaIndice(ByVal strDitta As String, ByVal nCodtagl As Integer, ByVal nIndiceTaglia As Integer) As String
        Dim strSQL As String = ""
        Dim dttOut As New DataTable

        Try
            strSQL = String.Format("SELECT tb_dest{0} FROM TABTAGL WHERE CODDITT = {1} and tb_codtagl = {2}",
                                   nIndiceTaglia.ToString("00"),
                                   CStrSQL(strDitta),
                                   nCodtagl)

            dttOut = Me.OpenRecordset(strSQL, DBTIPO.DBAZI)

            If dttOut.Rows.Count > 0 Then
                ' The column name is rebuilt with the same two-digit format used in the SELECT, so
                ' the lookup hits the column that was selected.
                Return NTSCStr(dttOut.Rows(0).Item(String.Concat("tb_dest", nIndiceTaglia.ToString("00"))))
            Else
                Return ""
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
            Return ""
        Finally
            dttOut.Clear()
            dttOut.Dispose()
        End Try
    End Function

End Class
