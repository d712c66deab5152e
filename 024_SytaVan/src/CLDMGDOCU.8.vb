' Data-access routines for the partial class CLDMGDOCU, built on CLD__BASE. Each method builds one
' SQL statement from its arguments, runs it through the inherited OpenRecordset, Execute or
' ExecutePar, and returns rows through a ByRef DataTable or DataSet. The methods share no state
' beyond the instance, and none depends on another being called first. Each one catches any
' exception and rethrows it as an NTSException built by GestError with the SQL text, so a normal
' return is True. The only exception is ImpostazioneFileGiaEsistente, which can also return False.
' The Override region only delegates to the base class and wraps its errors the same way.
Imports System.Collections.Specialized.NameValueCollection
Imports System.Data.Odbc
Imports System.Resources
Imports System.IO.File
Imports System.Web.HttpUtility
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLI
Imports SytaVan.CLE__PRO
Imports SytaVan.CLE__LOCK
Imports SytaVan.CLDDOCU
Imports SytaVan.CLN__CAT

Partial Public Class CLDMGDOCU
    Inherits CLD__BASE
    ''' <summary>
    ''' Looks up a location by its barcode: it matches au_barcode within the company and warehouse
    ''' and returns only au_ubicaz. An empty table means no location carries that barcode.
    ''' </summary>
    Public Overridable Function TrascoUbicaz(ByVal strDitta As String, ByVal strUbicaz As String, ByVal lMaga As Integer, ByRef dttOut As DataTable) As Boolean
        Dim StrSql As String = ""
        Try
            StrSql = "SELECT au_ubicaz FROM anaubic WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND au_barcode = " & CStrSQL(strUbicaz) & _
                     " AND au_magaz = " & lMaga
            dttOut = Me.OpenRecordset(StrSql)
            TrascoUbicaz = True
        Catch Err As Exception
            ' StrSql is declared before Try so the failing statement is still available here for
            ' GestError.
            Throw New NTSException(GestError(Err, Me, StrSql, oApp.InfoError, ""))
        End Try
    End Function
    ''' <summary>
    ''' Loads the full anaubic row for a location code in one warehouse. Callers can treat an empty
    ''' dttOut as an unknown location, because the method itself returns True either way.
    ''' </summary>
    Public Overridable Function ValUbicaz(ByVal strDitta As String, ByVal strUbicaz As String, ByVal lMaga As Integer, ByRef dttOut As DataTable) As Boolean
        Dim StrSql As String = ""
        Try
            StrSql = "SELECT anaubic.* FROM anaubic WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND au_ubicaz = " & CStrSQL(strUbicaz) & _
                     " AND au_magaz = " & lMaga
            dttOut = Me.OpenRecordset(StrSql)
            ValUbicaz = True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, StrSql, oApp.InfoError, ""))
        End Try
    End Function
    ''' <summary>
    ''' Lists the locations under a partial path. A level filter is added only when that argument
    ''' still has text after any leading and trailing '-' is trimmed, so "" or "---" means any value
    ''' at that level. The untrimmed text is what gets compared, so "-A-" matches au_zona = '-A-'.
    ''' Example: strL1="A", strL2="--", the rest "" gives WHERE codditt=... AND au_zona='A' AND
    ''' au_magaz=lMaga. The warehouse filter is always applied.
    ''' </summary>
    Public Overridable Function FigliUbicazione(ByVal strDitta As String, ByVal strL1 As String, ByVal strL2 As String, ByVal strL3 As String, ByVal strL4 As String, ByVal strL5 As String, ByVal lMaga As Integer, ByRef dttOut As DataTable) As Boolean
        Dim StrSql As String = ""
        Try
            StrSql = "SELECT anaubic.* FROM anaubic WHERE codditt = " & CStrSQL(strDitta) & _
                     NTSCStr(IIf(strL1.Trim("-"c) <> "", " AND au_zona = " & CStrSQL(strL1), "")) & _
                     NTSCStr(IIf(strL2.Trim("-"c) <> "", " AND au_scaff = " & CStrSQL(strL2), "")) & _
                     NTSCStr(IIf(strL3.Trim("-"c) <> "", " AND au_posiz = " & CStrSQL(strL3), "")) & _
                     NTSCStr(IIf(strL4.Trim("-"c) <> "", " AND au_piano = " & CStrSQL(strL4), "")) & _
                     NTSCStr(IIf(strL5.Trim("-"c) <> "", " AND au_cella = " & CStrSQL(strL5), "")) & _
                     " AND au_magaz = " & lMaga
            dttOut = Me.OpenRecordset(StrSql)
            FigliUbicazione = True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, StrSql, oApp.InfoError, ""))
        End Try
    End Function
    ''' <summary>
    ''' Reads lot and location of one order row (movord) identified by company, type, year, series,
    ''' number and row. The integer keys are concatenated as plain numbers.
    ''' </summary>
    Public Overridable Function TrovaDatiOrdine(ByVal strDitta As String, ByVal strTipork As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByRef dttOut As DataTable) As Boolean
        Dim StrSql As String = ""
        Try
            StrSql = "SELECT mo_lotto, mo_ubicaz FROM movord WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND mo_tipork = " & CStrSQL(strTipork) & _
                     " AND mo_anno = " & lAnno & _
                     " AND mo_serie = " & CStrSQL(strSerie) & _
                     " AND mo_numord = " & lNumord & _
                     " AND mo_riga = " & lRiga
            dttOut = Me.OpenRecordset(StrSql)
            TrovaDatiOrdine = True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, StrSql, oApp.InfoError, ""))
        End Try
    End Function
    ''' <summary>
    ''' Same lookup as TrovaDatiOrdine but on movprb rows, keyed by mm_numdoc instead of an order
    ''' number.
    ''' </summary>
    Public Overridable Function TrovaDatiNotaDiPrelievo(ByVal strDitta As String, ByVal strTipork As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lRiga As Integer, ByRef dttOut As DataTable) As Boolean
        Dim StrSql As String = ""
        Try
            StrSql = "SELECT mm_lotto, mm_ubicaz FROM movprb WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND mm_tipork = " & CStrSQL(strTipork) & _
                     " AND mm_anno = " & lAnno & _
                     " AND mm_serie = " & CStrSQL(strSerie) & _
                     " AND mm_numdoc = " & lNumdoc & _
                     " AND mm_riga = " & lRiga
            dttOut = Me.OpenRecordset(StrSql)
            TrovaDatiNotaDiPrelievo = True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, StrSql, oApp.InfoError, ""))
        End Try
    End Function
    ''' <summary>
    ''' Loads the TTTABCENT rows of one instid for the company. The three-argument OpenRecordset
    ''' call used here returns a DataSet, while the two-argument calls above fill DataTables.
    ''' </summary>
    Public Overridable Function GetDataSece(ByVal strDitta As String, ByVal lSeceIITTTabcent As Integer, ByRef ds As DataSet) As Boolean
        Dim StrSql As String = ""
        Try
            StrSql = "SELECT * " & _
                     "FROM TTTABCENT " & _
                     "WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lSeceIITTTabcent
            ds = Me.OpenRecordset(StrSql, DBTIPO.DBAZI, "TTTABCENT")
            GetDataSece = True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, StrSql, oApp.InfoError, ""))
        End Try
    End Function
    ''' <summary>
    ''' The LEFT JOIN on ar_maxlotto = alo_lotto keeps every TTARTICO row of the instid even when no
    ''' matching lot exists. In that case xx_lottox comes back null.
    ''' </summary>
    Public Overridable Function GetDataLoma(ByVal strDitta As String, ByVal lIITTartico As Integer, ByRef ds As DataSet) As Boolean
        Dim StrSql As String = ""
        Try
            StrSql = "SELECT ttartico.*, alo_lottox AS xx_lottox " & _
                     "FROM TTARTICO LEFT JOIN analotti " & _
                     "ON TTARTICO.codditt = analotti.codditt AND TTARTICO.ar_codart = analotti.alo_codart AND TTARTICO.ar_maxlotto = analotti.alo_lotto " & _
                     "WHERE TTARTICO.codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTartico
            ds = Me.OpenRecordset(StrSql, DBTIPO.DBAZI, "TTARTICO")
            GetDataLoma = True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, StrSql, oApp.InfoError, ""))
        End Try
    End Function
    ''' <summary>
    ''' Writes lHlloLotto into ar_maxlotto for the instid rows whose ar_codvar1 equals strRIGAU. It
    ''' also sets ar_scosic to -1, the same flag LomaUpdateTTArticoRiga sets in materials mode.
    ''' </summary>
    Public Overridable Function LomaUpdateTTArtico(ByVal strDitta As String, ByVal lIITTartico As Integer, ByVal lHlloLotto As Integer, ByVal strRIGAU As String) As Boolean
        Dim StrSql As String = ""
        Try
            StrSql = "UPDATE ttartico " & _
                     "SET ar_maxlotto = " & lHlloLotto & ", ar_scosic = -1 " & _
                     "WHERE codditt = " & CStrSQL(strDitta) & " " & _
                       "AND instid = " & lIITTartico & " " & _
                       "AND ar_codvar1 = " & CStrSQL(strRIGAU)
            Execute(StrSql)
            LomaUpdateTTArtico = True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, StrSql, oApp.InfoError, ""))
        End Try
    End Function
    ''' <summary>A unit of TTARTICO (ar_codvar1/ar_codvar2): its serial number (ar_desint), or with bMateriali its quantity (ar_scomin, marked changed).</summary>
    Public Overridable Function LomaUpdateTTArticoRiga(ByVal strDitta As String, ByVal lIITTartico As Integer, ByVal strCodvar1 As String, ByVal strCodvar2 As String,
                                                       ByVal bMateriali As Boolean, ByVal strDesint As String, ByVal dScomin As Decimal) As Boolean
        ' The query text is built outside Try so the catch can report it. Only the SET clause
        ' differs between the two modes, and the WHERE placeholders stay the same.
        Dim StrSql As String = If(bMateriali, "UPDATE ttartico SET ar_scomin = @p4, ar_scosic = -1", "UPDATE ttartico SET ar_desint = @p4") &
                               " WHERE codditt = @p0 AND instid = @p1 AND ar_codvar1 = @p2 AND ar_codvar2 = @p3"
        Try
            ' Arguments bind in order to @p0..@p4. Both branches are cast with CObj so the
            ' selected value reaches @p4 with its own type, Decimal or String, instead of being
            ' converted to a common one.
            ExecutePar(StrSql, DBTIPO.DBAZI, strDitta, lIITTartico, strCodvar1, strCodvar2, If(bMateriali, CObj(dScomin), CObj(strDesint)))
            Return True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, StrSql, oApp.InfoError, ""))
        End Try
    End Function
    ''' <summary>
    ''' Returns one row per lot and location of an article in a warehouse and phase, summed over
    ''' lotcpro. The analotti fields use Min only because they are not grouped; within one lot the
    ''' joined values are the same. For esist 10, prenot 3, impeg 4, ordin 2, the row gets
    ''' xx_dispnetta 7 and xx_disponibilita 8. HAVING drops groups whose stock nets to about zero,
    ''' such as +5 and -5, but keeps negative totals such as -2. xx_note and xx_qtaeva are constant
    ''' columns, empty and 0.0, present in every row.
    ''' </summary>
    Public Overridable Function GetDataHllo(ByVal strDitta As String, ByVal strHlloCodart As String, ByVal nHlloMagaz As Integer, ByVal nHlloFase As Integer, ByRef ds As DataSet) As Boolean
        Dim StrSql As String = ""
        Try
            StrSql = "SELECT Min(lp_ubicaz) As xx_ubicaz, Min(lp_lotto) As xx_lotto, Min(alo_descr) As xx_descr, " & _
                            "Min(alo_codalf) As xx_codalf, Sum(lp_esist) As xx_esist, Sum(lp_esist - lp_prenot) As xx_dispnetta, " & _
                            "Min(alo_dtprep) As xx_dtprep, Min(alo_dtscad) As xx_dtscad, " & _
                            "Sum(lp_esist - lp_impeg + lp_ordin) As xx_disponibilita, '' as xx_note, Min(alo_lottox) as xx_lottox, 0.0 as xx_qtaeva " & _
                     "FROM lotcpro LEFT JOIN analotti ON lotcpro.codditt = analotti.codditt AND lotcpro.lp_codart = analotti.alo_codart AND lotcpro.lp_lotto = analotti.alo_lotto " & _
                     "WHERE lotcpro.codditt = " & CStrSQL(strDitta) & " AND lp_codart = " & CStrSQL(strHlloCodart) & " AND lp_magaz = " & nHlloMagaz & " AND lp_fase = " & nHlloFase & _
                               " GROUP BY lp_lotto, lp_ubicaz HAVING Abs(Sum(lp_esist)) > 0.001 ORDER BY lp_lotto, lp_ubicaz"
            ds = Me.OpenRecordset(StrSql, DBTIPO.DBAZI, "LOTCPRO")
            GetDataHllo = True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, StrSql, oApp.InfoError, ""))
        End Try
    End Function
    ''' <summary>
    ''' Article search by prefix. Each filter is added only when its trimmed argument is non-empty,
    ''' and "%" is appended after trimming, so " AB " becomes ar_codart like 'AB%'. With both
    ''' arguments blank, every artico row of the company is returned.
    ''' </summary>
    Public Overridable Function GetDataHla2(ByVal strDitta As String, ByVal stredCod As String, ByVal stredDescr As String, ByRef ds As DataSet) As Boolean
        Dim StrSql As String = ""
        Try
            StrSql = "SELECT * FROM artico  WHERE codditt = " & CStrSQL(strDitta)
            If Trim(stredCod) <> "" Then
                StrSql = StrSql & " AND ar_codart like " & CStrSQL(Trim(stredCod) & "%")
            End If
            If Trim(stredDescr) <> "" Then
                StrSql = StrSql & " AND ar_descr like " & CStrSQL(Trim(stredDescr) & "%")
            End If
            ds = Me.OpenRecordset(StrSql, DBTIPO.DBAZI, "ARTICO")
            GetDataHla2 = True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, StrSql, oApp.InfoError, ""))
        End Try
    End Function
    ''' <summary>
    ''' Returns at most one row, whose xx_operat column joins og_descont2 and og_descont with a
    ''' space, for the operator code.
    ''' </summary>
    Public Overridable Function GetOperat(ByVal strDitta As String, ByVal strOperat As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT top 1 (og_descont2 + ' ' + og_descont) as xx_operat " & _
                     "FROM organig " & _
                     "WHERE codditt = " & CStrSQL(strDitta) & _
                       " AND og_coperat = " & CStrSQL(strOperat)
            ds = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "OPERAT")

            GetOperat = True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, ""))
        End Try
    End Function
    ''' <summary>
    ''' Lists the settings names under rp_liv1 that start with 'Terminale', excluding the bare name
    ''' itself: 'Terminale1' is kept, 'terminale' is not. rp_liv1 is compared upper-cased on both
    ''' sides. GROUP BY returns each name once even if it has several property rows.
    ''' </summary>
    Public Overridable Function GetImpostazioniFile(ByVal strLiv1 As String, ByRef dttOut As DataTable) As Boolean
        Dim StrSql As String = ""
        Try
            StrSql = "SELECT rp_liv2 " & _
                     "FROM REGPROP " & _
                     "WHERE UPPER(rp_liv1) = " & CStrSQL(strLiv1.ToUpper) & _
                        " AND rp_liv2 LIKE 'Terminale%' AND LOWER(rp_liv2) <> 'terminale' " & _
                     "GROUP BY rp_liv1, rp_liv2"
            dttOut = Me.OpenRecordset(StrSql, DBTIPO.DBAZI)
            GetImpostazioniFile = True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, StrSql, oApp.InfoError, ""))
        End Try
    End Function
    ''' <summary>
    ''' True when at least one REGPROP row has this rp_liv2, compared lower-cased on both sides.
    ''' Here rp_liv1 is compared as stored against the upper-cased argument.
    ''' </summary>
    Public Overridable Function ImpostazioneFileGiaEsistente(ByVal strLiv1 As String, ByVal strNome As String) As Boolean
        Dim strSql As String = ""
        Dim dtt As New DataTable
        Try
            strSql = "SELECT TOP 1 rp_liv2 FROM REGPROP WHERE rp_liv1 = " & CStrSQL(strLiv1.ToUpper) & " AND LOWER(rp_liv2) = " _
                    & CStrSQL(strNome.ToLower) & " GROUP BY rp_liv1, rp_liv2"
            ' This replaces the DataTable created at declaration. If OpenRecordset throws, the
            ' Finally below disposes that empty initial table instead.
            dtt = Me.OpenRecordset(strSql, DBTIPO.DBAZI)
            If dtt.Rows.Count > 0 Then
                ImpostazioneFileGiaEsistente = True
            Else
                ImpostazioneFileGiaEsistente = False
            End If
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSql, oApp.InfoError, ""))
        Finally
            dtt.Clear()
            dtt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Removes a settings name from REGPROP and then from REGDIR, matching rp_liv1/rd_liv1
    ''' case-insensitively through UPPER and the name through LOWER.
    ''' </summary>
    Public Overridable Function DeleteImpostazioniFile(ByVal strLiv1 As String, ByVal strTmp As String) As Boolean
        Dim StrSql As String = ""
        Try
            StrSql = "DELETE FROM REGPROP WHERE UPPER(rp_liv1) = " & CStrSQL(strLiv1.ToUpper) & " AND LOWER(rp_liv2) = " & CStrSQL(strTmp.ToLower)
            Execute(StrSql, DBTIPO.DBAZI)
            ' StrSql is reassigned before the second delete, so an error report names whichever
            ' statement actually failed. The two deletes are separate Execute calls.
            StrSql = "DELETE FROM REGDIR WHERE UPPER(rd_liv1) = " & CStrSQL(strLiv1.ToUpper) & " AND LOWER(rd_liv2) = " & CStrSQL(strTmp.ToLower)
            Execute(StrSql, DBTIPO.DBAZI)
            DeleteImpostazioniFile = True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, StrSql, oApp.InfoError, ""))
        End Try
    End Function
    ''' <summary>
    ''' Returns the artest rows for a supplier article code that are not tied to an internal article
    ''' (ae_codart IS NULL). Both joins are LEFT, so a row with no matching supplier or brand is
    ''' still returned, with xx_forn or xx_codmarc null.
    ''' </summary>
    Public Overridable Function GetDataCacl(ByVal strDitta As String, ByVal strCodartf As String, ByRef dsOut As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT artest.*, an_descr1 AS xx_forn, tb_desmarc AS xx_codmarc " & _
                     "FROM artest " & _
                       "LEFT JOIN anagra ON artest.codditt = anagra.codditt AND artest.ae_forn = anagra.an_conto " & _
                       "LEFT JOIN tabmarc ON artest.codditt = tabmarc.codditt AND artest.ae_codmarc = tabmarc.tb_codmarc " & _
                     "WHERE artest.codditt = " & CStrSQL(strDitta) & _
                       " AND ae_codartf = " & CStrSQL(strCodartf) & _
                       " AND ae_codart IS NULL " & _
                     "ORDER BY artest.codditt, ae_codartf, ae_forn, ae_codmarc"
            dsOut = Me.OpenRecordset(strSQL, DBTIPO.DBAZI, "ARTEST")
            GetDataCacl = True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, strSQL, oApp.InfoError, ""))
        End Try
    End Function

#Region " Override "
    ''' <summary>
    ''' Passes every argument straight to the base implementation. ds, strErr and dbConn are ByRef,
    ''' so changes made by the base method reach the caller. Any exception is rewrapped with an
    ''' empty SQL text.
    ''' </summary>
    Public Overridable Overloads Function SalvaOrdineAggNetPro(ByRef ds As DataSet, ByVal strState As String, ByVal strNetProDB As String, ByRef strErr As String, ByRef dbConn As System.Data.Common.DbConnection) As Boolean
        Try
            Return MyBase.SalvaOrdineAggNetPro(ds, strState, strNetProDB, strErr, dbConn)
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, ""))
        End Try
    End Function
    ''' <summary>
    ''' Pure delegation to the base method. The four ByRef tables and the connection come back as
    ''' the base method left them.
    ''' </summary>
    Public Overridable Overloads Function SalvaOrdineAggNetPro_CaricaOrDaMovmag(ByRef ds As DataSet, ByRef dbConn As System.Data.Common.DbConnection, ByRef dttOrd As DataTable, ByRef dttOrdImp As DataTable, ByRef dttOrdAtt As DataTable, ByRef dttOrdAss As DataTable) As Boolean
        Try
            Return MyBase.SalvaOrdineAggNetPro_CaricaOrDaMovmag(ds, dbConn, dttOrd, dttOrdImp, dttOrdAtt, dttOrdAss)
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, ""))
        End Try
    End Function
    ''' <summary>
    ''' Delegates deletion to the base method, rewrapping errors as NTSException.
    ''' </summary>
    Public Overridable Overloads Function DeleteDocAggNetPro(ByRef ds As DataSet, ByVal strState As String, ByVal strNetProDB As String, ByRef dbConn As System.Data.Common.DbConnection) As Boolean
        Try
            Return MyBase.DeleteDocAggNetPro(ds, strState, strNetProDB, dbConn)
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, ""))
        End Try
    End Function
    ''' <summary>
    ''' Returns the base method's Boolean unchanged for the order row identified by these keys.
    ''' </summary>
    Public Overridable Overloads Function GetStatusEXEOrdineNetpro(strDitta As String, strTipork As String, nAnno As Integer, strSerie As String, lNumord As Integer, nRiga As Integer) As Boolean
        Try
            Return MyBase.GetStatusEXEOrdineNetpro(strDitta, strTipork, nAnno, strSerie, lNumord, nRiga)
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, ""))
        End Try
    End Function
    ''' <summary>
    ''' Forwards the three strings to the base method and returns its result. Only the error
    ''' wrapping is added here.
    ''' </summary>
    Public Overridable Overloads Function NetProCallSocket(strDitta As String, strOperaz As String, strBatch As String) As Boolean
        Try
            Return MyBase.NetProCallSocket(strDitta, strOperaz, strBatch)
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, ""))
        End Try
    End Function
#End Region
End Class
