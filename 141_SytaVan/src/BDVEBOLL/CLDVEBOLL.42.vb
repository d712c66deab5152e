' Partial methods of CLDVEBOLL that run SQL against the company database (DBTIPO.DBAZI) for
' document handling. DeleteDoc_CorreggiRiferimentiFE puts a document's original key back onto its
' FETESTMAG header and every FE child table, children first and header last. The other methods are
' read-only lookups: a prinot registration for an FE header row, the decimal count of an article's
' unit of measure, order lines linked through movmag, and movprb rows that point at an order line.
' Each method reports errors through GestErr and then reaches its end without a Return, so the
' Boolean methods give back False and GetNpSuIp gives back Nothing.
Imports System.Data.SqlClient
Imports System.Data.Common

Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDVEBOLL
   Inherits CLDMGDOCU


   '--------------------------------------------------------------------------------
   Public Overridable Function DeleteDoc_CorreggiRiferimentiFE(ByVal strDitta As String, _
            ByVal dtrET As DataRow, ByRef dbConn As DbConnection) As Boolean
      '--------------------------------------------------------------------------------
      Dim strSQL As String

      ' Each statement joins a child table to FETESTMAG on the full document key (codditt, tipork,
      ' anno, serie, numdoc) and overwrites the child's key with the header's tm_*orig values.
      ' Only headers with tm_annoorig <> 0 and tm_tiporkorig = '+' qualify, so the restored
      ' document type is always '+'. If no header qualifies, every statement updates zero rows.
      Try
         ' The key comes from the dtrET row. The et_tipork and et_serie values are quoted with
         ' CStrSQL, and et_anno and et_numdoc are turned into integers with NTSCInt. For example,
         ' et_anno 2023 and et_numdoc 15 are written into the WHERE clause as the bare numbers
         ' 2023 and 15.
         strSQL = "UPDATE FEALLEGATI SET al_tipork = tm_tiporkorig, " & _
                  "al_anno = tm_annoorig, al_serie = tm_serieorig, al_numdoc = tm_numdocorig " & _
                  "FROM FEALLEGATI " & _
                  "INNER JOIN FETESTMAG ON fetestmag.codditt = feallegati.codditt And " & _
                  "fetestmag.tm_tipork = feallegati.al_tipork And fetestmag.tm_anno = feallegati.al_anno And " & _
                  "fetestmag.tm_serie = feallegati.al_serie And fetestmag.tm_numdoc = feallegati.al_numdoc " & _
                  String.Format("WHERE fetestmag.codditt = {0} And tm_tipork = {1} And tm_anno = {2} ", CStrSQL(strDitta), CStrSQL(dtrET.Item("et_tipork")), NTSCInt(dtrET.Item("et_anno"))) & _
                  String.Format("And tm_serie = {0} And tm_numdoc = {1} And tm_annoorig <> 0 And tm_tiporkorig = '+'", CStrSQL(dtrET.Item("et_serie")), NTSCInt(dtrET.Item("et_numdoc")))

         ' Every statement uses the caller's dbConn. If one of them throws, the statements already
         ' run are not undone here; that is left to whatever the caller has opened on that
         ' connection.
         Execute(strSQL, DBTIPO.DBAZI, dbConn)

         ' This is the same join-and-restore pattern for the cash data table; only the column
         ' prefix changes (cp_ here, al_ above).
         strSQL = "UPDATE FEDATICASSA SET cp_tipork = tm_tiporkorig, " & _
                  "cp_anno = tm_annoorig, cp_serie = tm_serieorig, cp_numdoc = tm_numdocorig " & _
                  "FROM FEDATICASSA " & _
                  "INNER JOIN FETESTMAG ON fetestmag.codditt = fedaticassa.codditt And " & _
                  "fetestmag.tm_tipork = fedaticassa.cp_tipork And fetestmag.tm_anno = fedaticassa.cp_anno And " & _
                  "fetestmag.tm_serie = fedaticassa.cp_serie And fetestmag.tm_numdoc = fedaticassa.cp_numdoc " & _
                  String.Format("WHERE fetestmag.codditt = {0} And tm_tipork = {1} And tm_anno = {2} ", CStrSQL(strDitta), CStrSQL(dtrET.Item("et_tipork")), NTSCInt(dtrET.Item("et_anno"))) & _
                  String.Format("And tm_serie = {0} And tm_numdoc = {1} And tm_annoorig <> 0 And tm_tiporkorig = '+'", CStrSQL(dtrET.Item("et_serie")), NTSCInt(dtrET.Item("et_numdoc")))

         ' Each child update has to run while FETESTMAG still carries the current key, because the
         ' join matches on that key.
         Execute(strSQL, DBTIPO.DBAZI, dbConn)

         ' This restores the delivery-note data rows, which use the dd_ prefix.
         strSQL = "UPDATE FEDATIDDT SET dd_tipork = tm_tiporkorig, " & _
                  "dd_anno = tm_annoorig, dd_serie = tm_serieorig, dd_numdoc = tm_numdocorig " & _
                  "FROM FEDATIDDT " & _
                  "INNER JOIN FETESTMAG ON fetestmag.codditt = fedatiddt.codditt And " & _
                  "fetestmag.tm_tipork = fedatiddt.dd_tipork And fetestmag.tm_anno = fedatiddt.dd_anno And " & _
                  "fetestmag.tm_serie = fedatiddt.dd_serie And fetestmag.tm_numdoc = fedatiddt.dd_numdoc " & _
                  String.Format("WHERE fetestmag.codditt = {0} And tm_tipork = {1} And tm_anno = {2} ", CStrSQL(strDitta), CStrSQL(dtrET.Item("et_tipork")), NTSCInt(dtrET.Item("et_anno"))) & _
                  String.Format("And tm_serie = {0} And tm_numdoc = {1} And tm_annoorig <> 0 And tm_tiporkorig = '+'", CStrSQL(dtrET.Item("et_serie")), NTSCInt(dtrET.Item("et_numdoc")))

         Execute(strSQL, DBTIPO.DBAZI, dbConn)

         ' This restores the VAT data rows, which use the ri_ prefix.
         strSQL = "UPDATE FEDATIIVA SET ri_tipork = tm_tiporkorig, " & _
                  "ri_anno = tm_annoorig, ri_serie = tm_serieorig, ri_numdoc = tm_numdocorig " & _
                  "FROM FEDATIIVA " & _
                  "INNER JOIN FETESTMAG ON fetestmag.codditt = fedatiiva.codditt And " & _
                  "fetestmag.tm_tipork = fedatiiva.ri_tipork And fetestmag.tm_anno = fedatiiva.ri_anno And " & _
                  "fetestmag.tm_serie = fedatiiva.ri_serie And fetestmag.tm_numdoc = fedatiiva.ri_numdoc " & _
                  String.Format("WHERE fetestmag.codditt = {0} And tm_tipork = {1} And tm_anno = {2} ", CStrSQL(strDitta), CStrSQL(dtrET.Item("et_tipork")), NTSCInt(dtrET.Item("et_anno"))) & _
                  String.Format("And tm_serie = {0} And tm_numdoc = {1} And tm_annoorig <> 0 And tm_tiporkorig = '+'", CStrSQL(dtrET.Item("et_serie")), NTSCInt(dtrET.Item("et_numdoc")))

         Execute(strSQL, DBTIPO.DBAZI, dbConn)

         ' This restores the rows of FEDATIMONOF, which use the rf_ prefix.
         strSQL = "UPDATE FEDATIMONOF SET rf_tipork = tm_tiporkorig, " & _
                  "rf_anno = tm_annoorig, rf_serie = tm_serieorig, rf_numdoc = tm_numdocorig " & _
                  "FROM FEDATIMONOF " & _
                  "INNER JOIN FETESTMAG ON fetestmag.codditt = fedatimonof.codditt And " & _
                  "fetestmag.tm_tipork = fedatimonof.rf_tipork And fetestmag.tm_anno = fedatimonof.rf_anno And " & _
                  "fetestmag.tm_serie = fedatimonof.rf_serie And fetestmag.tm_numdoc = fedatimonof.rf_numdoc " & _
                  String.Format("WHERE fetestmag.codditt = {0} And tm_tipork = {1} And tm_anno = {2} ", CStrSQL(strDitta), CStrSQL(dtrET.Item("et_tipork")), NTSCInt(dtrET.Item("et_anno"))) & _
                  String.Format("And tm_serie = {0} And tm_numdoc = {1} And tm_annoorig <> 0 And tm_tiporkorig = '+'", CStrSQL(dtrET.Item("et_serie")), NTSCInt(dtrET.Item("et_numdoc")))

         Execute(strSQL, DBTIPO.DBAZI, dbConn)

         ' This restores the order data rows, which use the do_ prefix.
         strSQL = "UPDATE FEDATIORD SET do_tipork = tm_tiporkorig, " & _
                  "do_anno = tm_annoorig, do_serie = tm_serieorig, do_numdoc = tm_numdocorig " & _
                  "FROM FEDATIORD " & _
                  "INNER JOIN FETESTMAG ON fetestmag.codditt = fedatiord.codditt And " & _
                  "fetestmag.tm_tipork = fedatiord.do_tipork And fetestmag.tm_anno = fedatiord.do_anno And " & _
                  "fetestmag.tm_serie = fedatiord.do_serie And fetestmag.tm_numdoc = fedatiord.do_numdoc " & _
                  String.Format("WHERE fetestmag.codditt = {0} And tm_tipork = {1} And tm_anno = {2} ", CStrSQL(strDitta), CStrSQL(dtrET.Item("et_tipork")), NTSCInt(dtrET.Item("et_anno"))) & _
                  String.Format("And tm_serie = {0} And tm_numdoc = {1} And tm_annoorig <> 0 And tm_tiporkorig = '+'", CStrSQL(dtrET.Item("et_serie")), NTSCInt(dtrET.Item("et_numdoc")))

         Execute(strSQL, DBTIPO.DBAZI, dbConn)

         ' This restores the payment data rows, which use the pg_ prefix.
         strSQL = "UPDATE FEDATIPAG SET pg_tipork = tm_tiporkorig, " & _
                  "pg_anno = tm_annoorig, pg_serie = tm_serieorig, pg_numdoc = tm_numdocorig " & _
                  "FROM FEDATIPAG " & _
                  "INNER JOIN FETESTMAG ON fetestmag.codditt = fedatipag.codditt And " & _
                  "fetestmag.tm_tipork = fedatipag.pg_tipork And fetestmag.tm_anno = fedatipag.pg_anno And " & _
                  "fetestmag.tm_serie = fedatipag.pg_serie And fetestmag.tm_numdoc = fedatipag.pg_numdoc " & _
                  String.Format("WHERE fetestmag.codditt = {0} And tm_tipork = {1} And tm_anno = {2} ", CStrSQL(strDitta), CStrSQL(dtrET.Item("et_tipork")), NTSCInt(dtrET.Item("et_anno"))) & _
                  String.Format("And tm_serie = {0} And tm_numdoc = {1} And tm_annoorig <> 0 And tm_tiporkorig = '+'", CStrSQL(dtrET.Item("et_serie")), NTSCInt(dtrET.Item("et_numdoc")))

         Execute(strSQL, DBTIPO.DBAZI, dbConn)

         ' This restores the rows of FEDATIRIT, which use the rt_ prefix.
         strSQL = "UPDATE FEDATIRIT SET rt_tipork = tm_tiporkorig, " & _
                  "rt_anno = tm_annoorig, rt_serie = tm_serieorig, rt_numdoc = tm_numdocorig " & _
                  "FROM FEDATIRIT " & _
                  "INNER JOIN FETESTMAG ON fetestmag.codditt = fedatirit.codditt And " & _
                  "fetestmag.tm_tipork = fedatirit.rt_tipork And fetestmag.tm_anno = fedatirit.rt_anno And " & _
                  "fetestmag.tm_serie = fedatirit.rt_serie And fetestmag.tm_numdoc = fedatirit.rt_numdoc " & _
                  String.Format("WHERE fetestmag.codditt = {0} And tm_tipork = {1} And tm_anno = {2} ", CStrSQL(strDitta), CStrSQL(dtrET.Item("et_tipork")), NTSCInt(dtrET.Item("et_anno"))) & _
                  String.Format("And tm_serie = {0} And tm_numdoc = {1} And tm_annoorig <> 0 And tm_tiporkorig = '+'", CStrSQL(dtrET.Item("et_serie")), NTSCInt(dtrET.Item("et_numdoc")))

         Execute(strSQL, DBTIPO.DBAZI, dbConn)

         ' This restores the movement lines, which use the mm_ prefix. The three FEMOVMAG* tables
         ' that follow use the mma_, mme_ and mms_ prefixes.
         strSQL = "UPDATE FEMOVMAG SET mm_tipork = tm_tiporkorig, " & _
                  "mm_anno = tm_annoorig, mm_serie = tm_serieorig, mm_numdoc = tm_numdocorig " & _
                  "FROM FEMOVMAG " & _
                  "INNER JOIN FETESTMAG ON fetestmag.codditt = femovmag.codditt And " & _
                  "fetestmag.tm_tipork = femovmag.mm_tipork And fetestmag.tm_anno = femovmag.mm_anno And " & _
                  "fetestmag.tm_serie = femovmag.mm_serie And fetestmag.tm_numdoc = femovmag.mm_numdoc " & _
                  String.Format("WHERE fetestmag.codditt = {0} And tm_tipork = {1} And tm_anno = {2} ", CStrSQL(strDitta), CStrSQL(dtrET.Item("et_tipork")), NTSCInt(dtrET.Item("et_anno"))) & _
                  String.Format("And tm_serie = {0} And tm_numdoc = {1} And tm_annoorig <> 0 And tm_tiporkorig = '+'", CStrSQL(dtrET.Item("et_serie")), NTSCInt(dtrET.Item("et_numdoc")))

         Execute(strSQL, DBTIPO.DBAZI, dbConn)

         ' FEMOVMAGART is keyed by mma_ columns and is restored the same way as FEMOVMAG.
         strSQL = "UPDATE FEMOVMAGART SET mma_tipork = tm_tiporkorig, " & _
                  "mma_anno = tm_annoorig, mma_serie = tm_serieorig, mma_numdoc = tm_numdocorig " & _
                  "FROM FEMOVMAGART " & _
                  "INNER JOIN FETESTMAG ON fetestmag.codditt = femovmagart.codditt And " & _
                  "fetestmag.tm_tipork = femovmagart.mma_tipork And fetestmag.tm_anno = femovmagart.mma_anno And " & _
                  "fetestmag.tm_serie = femovmagart.mma_serie And fetestmag.tm_numdoc = femovmagart.mma_numdoc " & _
                  String.Format("WHERE fetestmag.codditt = {0} And tm_tipork = {1} And tm_anno = {2} ", CStrSQL(strDitta), CStrSQL(dtrET.Item("et_tipork")), NTSCInt(dtrET.Item("et_anno"))) & _
                  String.Format("And tm_serie = {0} And tm_numdoc = {1} And tm_annoorig <> 0 And tm_tiporkorig = '+'", CStrSQL(dtrET.Item("et_serie")), NTSCInt(dtrET.Item("et_numdoc")))

         Execute(strSQL, DBTIPO.DBAZI, dbConn)

         ' FEMOVMAGEX is keyed by mme_ columns.
         strSQL = "UPDATE FEMOVMAGEX SET mme_tipork = tm_tiporkorig, " & _
                  "mme_anno = tm_annoorig, mme_serie = tm_serieorig, mme_numdoc = tm_numdocorig " & _
                  "FROM FEMOVMAGEX " & _
                  "INNER JOIN FETESTMAG ON fetestmag.codditt = femovmagex.codditt And " & _
                  "fetestmag.tm_tipork = femovmagex.mme_tipork And fetestmag.tm_anno = femovmagex.mme_anno And " & _
                  "fetestmag.tm_serie = femovmagex.mme_serie And fetestmag.tm_numdoc = femovmagex.mme_numdoc " & _
                  String.Format("WHERE fetestmag.codditt = {0} And tm_tipork = {1} And tm_anno = {2} ", CStrSQL(strDitta), CStrSQL(dtrET.Item("et_tipork")), NTSCInt(dtrET.Item("et_anno"))) & _
                  String.Format("And tm_serie = {0} And tm_numdoc = {1} And tm_annoorig <> 0 And tm_tiporkorig = '+'", CStrSQL(dtrET.Item("et_serie")), NTSCInt(dtrET.Item("et_numdoc")))

         Execute(strSQL, DBTIPO.DBAZI, dbConn)

         ' FEMOVMAGSCON is keyed by mms_ columns.
         strSQL = "UPDATE FEMOVMAGSCON SET mms_tipork = tm_tiporkorig, " & _
                  "mms_anno = tm_annoorig, mms_serie = tm_serieorig, mms_numdoc = tm_numdocorig " & _
                  "FROM FEMOVMAGSCON " & _
                  "INNER JOIN FETESTMAG ON fetestmag.codditt = femovmagscon.codditt And " & _
                  "fetestmag.tm_tipork = femovmagscon.mms_tipork And fetestmag.tm_anno = femovmagscon.mms_anno And " & _
                  "fetestmag.tm_serie = femovmagscon.mms_serie And fetestmag.tm_numdoc = femovmagscon.mms_numdoc " & _
                  String.Format("WHERE fetestmag.codditt = {0} And tm_tipork = {1} And tm_anno = {2} ", CStrSQL(strDitta), CStrSQL(dtrET.Item("et_tipork")), NTSCInt(dtrET.Item("et_anno"))) & _
                  String.Format("And tm_serie = {0} And tm_numdoc = {1} And tm_annoorig <> 0 And tm_tiporkorig = '+'", CStrSQL(dtrET.Item("et_serie")), NTSCInt(dtrET.Item("et_numdoc")))

         Execute(strSQL, DBTIPO.DBAZI, dbConn)

         ' FESCOMAGG, with the sm_ prefix, is the last of the thirteen child tables and still
         ' depends on the header's current key.
         strSQL = "UPDATE FESCOMAGG SET sm_tipork = tm_tiporkorig, " & _
                  "sm_anno = tm_annoorig, sm_serie = tm_serieorig, sm_numdoc = tm_numdocorig " & _
                  "FROM FESCOMAGG " & _
                  "INNER JOIN FETESTMAG ON fetestmag.codditt = fescomagg.codditt And " & _
                  "fetestmag.tm_tipork = fescomagg.sm_tipork And fetestmag.tm_anno = fescomagg.sm_anno And " & _
                  "fetestmag.tm_serie = fescomagg.sm_serie And fetestmag.tm_numdoc = fescomagg.sm_numdoc " & _
                  String.Format("WHERE fetestmag.codditt = {0} And tm_tipork = {1} And tm_anno = {2} ", CStrSQL(strDitta), CStrSQL(dtrET.Item("et_tipork")), NTSCInt(dtrET.Item("et_anno"))) & _
                  String.Format("And tm_serie = {0} And tm_numdoc = {1} And tm_annoorig <> 0 And tm_tiporkorig = '+'", CStrSQL(dtrET.Item("et_serie")), NTSCInt(dtrET.Item("et_numdoc")))

         Execute(strSQL, DBTIPO.DBAZI, dbConn)

         ' The header must be updated last. It moves the tm_*orig values into the key and resets
         ' them to ' ' and 0. Doing this earlier would break the join for every child statement
         ' that came after it. Because tm_annoorig becomes 0, a second call finds nothing to
         ' change.
         strSQL = "UPDATE FETESTMAG " & _
                  "SET tm_tipork = tm_tiporkorig, tm_anno = tm_annoorig, " & _
                  "tm_serie = tm_serieorig, tm_numdoc = tm_numdocorig, " & _
                  "tm_tiporkorig = ' ', tm_annoorig = 0, tm_serieorig = ' ', " & _
                  "tm_numdocorig = 0 " & _
                  "where " & String.Format("codditt = {0} And tm_tipork = {1} And tm_anno = {2} ", CStrSQL(strDitta), CStrSQL(dtrET.Item("et_tipork")), NTSCInt(dtrET.Item("et_anno"))) & _
                  String.Format("And tm_serie = {0} and tm_numdoc = {1} and tm_annoorig <> 0 and tm_tiporkorig = '+'", CStrSQL(dtrET.Item("et_serie")), NTSCInt(dtrET.Item("et_numdoc")))

         Execute(strSQL, DBTIPO.DBAZI, dbConn)

         ' True is returned whether or not any row actually matched.
         Return True

      Catch Err As Exception
         ' After GestErr the function falls through to End Function, so the caller gets False.
         GestErr(Err, Me, "")
      End Try

   End Function

   '--------------------------------------------------------------------------------
   Public Overridable Function Nufe_GetPrinotFromFe(ByVal strDitta As String, ByVal dtrNufe As DataRow, _
                                                    ByRef dttPrinot As DataTable) As Boolean
      '--------------------------------------------------------------------------------
      Dim strSQL As String

      ' The lookup combines the FE header fields tm_conto, tm_datadoc and tm_numerodoc from
      ' dtrNufe with the company code.
      Try
         ' A prinot row matches on account (pn_contocf), document date and the external document
         ' number kept in pnnote.py_numdocex. ISNULL makes a prinot row with no pnnote row compare
         ' as an empty string, so an empty tm_numerodoc can match such rows. The tabduri join
         ' matches on the year of pn_datreg plus register type and number, and supplies
         ' tb_tipoprot, which is NULL when no row matches. TOP 1 has no ORDER BY, so when several
         ' rows match, any one of them may come back.
         strSQL = "select top 1 prinot.*, tabduri.tb_tipoprot " &
                  "from prinot " &
                  "left join pnnote on pnnote.codditt = prinot.codditt and pnnote.py_datreg = prinot.pn_datreg and pnnote.py_numreg = prinot.pn_numreg " &
                  "left join tabduri on tabduri.codditt = prinot.codditt and tabduri.tb_anno = year(prinot.pn_datreg) and tabduri.tb_utipreg = prinot.pn_tregiva and tabduri.tb_unumreg = prinot.pn_nregiva " &
                  String.Format("where prinot.codditt = {0} and prinot.pn_contocf = {1} ", CStrSQL(strDitta), NTSCInt(dtrNufe.Item("tm_conto"))) &
                  String.Format("and prinot.pn_datdoc = {0} and ISNULL(pnnote.py_numdocex, '') = {1}", CDataSQL(NTSCDate(dtrNufe.Item("tm_datadoc"))), CStrSQL(dtrNufe.Item("tm_numerodoc")))
         ' This query passes Nothing instead of a connection, unlike the delete routine that takes
         ' dbConn. dttPrinot is replaced by the result, which may have no rows.
         dttPrinot = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)
         ' True means only that the query ran. The caller has to check dttPrinot.Rows.Count to
         ' know whether a registration was found.
         Return True
      Catch Err As Exception
         GestErr(Err, Me, "")
      End Try

   End Function

   '------------------------------------------------------------------------------------
   Public Overridable Function TrovaDecimali(ByVal strDitta As String, ByVal strCodart As String, _
                                           ByRef nDec As Integer) As Boolean
      '------------------------------------------------------------------------------------
      '-Intestazione procedura -------------------------------------------------------
      Dim strSQL As String = ""
      Dim dttTabumis As New DataTable
      '------------------------------------------------------------------------------------
      Try

         ' The article's unit of measure (ar_unmis) is matched against tabumis for the same
         ' company to read its tb_ndec decimal count.
         strSQL = "SELECT tb_ndec " & _
                  "FROM tabumis " & _
                  "INNER JOIN artico ON tabumis.codditt = artico.codditt AND tabumis.tb_codumis = artico.ar_unmis " & _
                  " WHERE tabumis.codditt = " & CStrSQL(strDitta) & _
                  " AND artico.ar_codart = " & CStrSQL(strCodart)

         ' The result can be empty if the article does not exist or its unit has no tabumis row.
         dttTabumis = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)

         ' When there is no row, nDec is left untouched, so the caller's value (for example a
         ' default of 2) survives. Because the method still returns True, True does not prove that
         ' a decimal count was found.
         If dttTabumis.Rows.Count > 0 Then

            ' Only the first row is read; the join on the company and unit code is expected to
            ' give at most one per article.
            nDec = NTSCInt(dttTabumis.Rows(0)("tb_ndec"))

         End If

         Return True

      Catch Err As Exception
         GestErr(Err, Me, "")
      End Try

   End Function

   '--------------------------------------------------------------------------------
   Public Overridable Function GetIpApertiSuOpChiusiCollegati(ByVal strDitta As String, ByVal strTipork As String, ByVal lAnno As Integer, _
                                                               ByVal strSerie As String, ByVal lNumdoc As Integer, _
                                                               ByRef dttIpApertiSuOpChiusi As DataTable) As Boolean
      '--------------------------------------------------------------------------------
      Dim strSQL As String = ""

      Try

         ' movmag lines of the given document point, through mm_or* fields, at order lines aliased
         ' movordH. The result lists the order lines aliased movordY whose mo_*or origin fields
         ' point at those movordH lines. Only rows where movordY.mo_flevas is 'C' and
         ' movordH.mo_flevas is 'S' are kept. The constant 'N' column named elaborato gives the
         ' caller a per-row flag to update. If several movmag lines reference the same movordH
         ' line, its movordY rows appear once per movmag line. lAnno and lNumdoc are written into
         ' the SQL as plain integers, and only the strings go through CStrSQL.
         strSQL = String.Format("SELECT movordY.codditt, movordY.mo_tipork, movordY.mo_anno, 
                        movordY.mo_serie, movordY.mo_numord, movordY.mo_riga,
                        movordY.mo_quapre, movordY.mo_flevapre,
                        'N' as elaborato
                 FROM movord as movordY
                 INNER JOIN movord as movordH
                 ON movordY.codditt = movordH.codditt AND movordY.mo_tiporkor = movordH.mo_tipork 
                 AND movordY.mo_annoor = movordH.mo_anno AND movordY.mo_serieor = movordH.mo_serie
                 AND movordY.mo_numordor = movordH.mo_numord AND movordY.mo_rigaor = movordH.mo_riga
                 INNER JOIN movmag
                 ON movordH.codditt = movmag.codditt AND movordH.mo_tipork = movmag.mm_ortipo
                 AND movordH.mo_anno = movmag.mm_oranno AND movordH.mo_serie = movmag.mm_orserie
                 AND movordH.mo_numord = movmag.mm_ornum AND movordH.mo_riga = movmag.mm_orriga
                 WHERE movmag.codditt = {0}
                 AND mm_tipork = {1}
                 AND mm_anno = {2}
                 AND mm_serie = {3}
                 AND mm_numdoc = {4}
                 AND movordY.mo_flevas = 'C'
                 AND movordH.mo_flevas = 'S'
                 ORDER BY movordY.mo_tipork ASC, movordY.mo_anno ASC, movordY.mo_serie ASC, movordY.mo_numord ASC, movordY.mo_riga ASC",
                             CStrSQL(strDitta), CStrSQL(strTipork), lAnno, CStrSQL(strSerie), lNumdoc)

         '...Recupero i dati per costruire il where
         dttIpApertiSuOpChiusi = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)

         ' False here means that no linked rows exist. An exception also ends in False, after
         ' GestErr, so the two cases look the same to the caller.
         If dttIpApertiSuOpChiusi.Rows.Count <= 0 Then
            Return False
         End If

         ' The table is returned ByRef, sorted by order type, year, series, number and row, so the
         ' caller can walk it in key order.
         Return True

      Catch Err As Exception
         GestErr(Err, Me, "")
      End Try

   End Function

   '--------------------------------------------------------------------------------
   Public Overridable Function GetNpSuIp(ByVal strDitta As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer) As DataTable
      '--------------------------------------------------------------------------------
      Dim strSQL As String = ""
      ' dttNpSuIp stays Nothing unless OpenRecordset succeeds.
      Dim dttNpSuIp As DataTable

      Try

         ' This selects movprb rows of type 'W' whose origin fields point at one line of a type
         ' 'Y' order, given by year, series, number and row. The company and series are quoted
         ' with CStrSQL, and the year, order number and row are inserted as integers. The constant
         ' 'N' column named elaborato serves the same purpose as in
         ' GetIpApertiSuOpChiusiCollegati, so both result sets can be marked as they are
         ' processed.
         strSQL = String.Format("SELECT mm_anno, mm_serie, mm_numdoc, mm_riga, 'N' as elaborato
                 FROM movprb
                 WHERE codditt = {0}
                 AND mm_tipork = 'W'
                 AND mm_ortipo = 'Y'
                 AND mm_oranno = {1}
                 AND mm_orserie = {2}
                 AND mm_ornum = {3}
                 AND mm_orriga = {4}", CStrSQL(strDitta), lAnno, CStrSQL(strSerie), lNumord, lRiga)

         '...Recupero i dati per costruire il where
         dttNpSuIp = OpenRecordset(strSQL, DBTIPO.DBAZI, Nothing)

         ' The table may be empty when no such row exists. Unlike the Boolean methods, success or
         ' failure is signalled by the returned object itself.
         Return dttNpSuIp

      Catch Err As Exception
         ' After GestErr the function ends without a Return, so the caller receives Nothing and
         ' should test for it before reading Rows.
         GestErr(Err, Me, "")
      End Try
   End Function

End Class
