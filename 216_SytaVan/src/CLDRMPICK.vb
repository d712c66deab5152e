' Data access for picking lists: it lists pick headers by state, loads one pick's pallets (UdC)
' and rows, records who has the pick open, and writes back edited rows and barcodes. ApriPick
' fills a DataSet with the "MOVPIC" and "TESTPIC" tables that SalvaMov and SalvaTest later persist
' from their row states. ApriPick then calls SetStatus, which changes tabpick and the linked
' document headers in its own transaction. SQL is built by concatenating values through CStrSQL
' and similar helpers. Each method keeps the current statement in strSQL, so a failure is rethrown
' as NTSException carrying the text that failed.
Imports System.Data.Common
Imports SytaVan.CLN__STD

Partial Public Class CLDRMPICK
   Inherits CLD__BASE


   ''' <summary>
   ''' Lists picks in state 'G', one row per pick because only tp_rigapick = 1 is kept, limited to
   ''' pick types 'P' and 'G' and to documents whose tm_vistato is not 'S'. Although the joins are
   ''' LEFT, the WHERE tests on tb_chiuso and tm_vistato drop rows with no matching tabpick or
   ''' testprb record, since a comparison with NULL is never true. City and postal code come from
   ''' the delivery destination and fall back to the customer record when the destination value is
   ''' NULL.
   ''' </summary>
   Public Overridable Function ListaNuovo(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
      Dim strSQL As String = ""

      Try
         strSQL = "SELECT tb_codpick, tb_desvett, an_descr1, dd_coddest, dd_nomdest, ISNULL(dd_locdest, an_citta) AS xx_citta, " & _
                  "       ISNULL(dd_capdest, an_cap) AS xx_cap, tm_magaz, tp_tiporkp, tp_note " & _
                  " FROM testpic   LEFT JOIN tabpick ON tabpick.codditt = testpic.codditt AND tb_codpick = tp_idpick " & _
                  "  LEFT JOIN testprb ON testpic.codditt = testprb.codditt AND tp_mxtipork = tm_tipork AND tp_mxanno = tm_anno " & _
                  "        AND tp_mxserie = tm_serie AND tp_mxnumdoc = tm_numdoc " & _
                  "  LEFT JOIN tabvett ON tabvett.codditt = testprb.codditt AND tb_codvett = tm_vettor " & _
                  "  LEFT JOIN anagra ON anagra.codditt = testpic.codditt AND an_conto = tp_conto " & _
                  "  LEFT JOIN destdiv ON destdiv.codditt = testpic.codditt AND dd_conto = tp_conto AND dd_coddest = tm_coddest " & _
                  " WHERE testpic.codditt = " & CStrSQL(strDitta) & " AND tb_chiuso = 'G' AND tp_rigapick = 1 " & _
                  "   AND (tp_tiporkp = 'P' OR tp_tiporkp = 'G') AND tm_vistato <> 'S'"

         dttOut = Me.OpenRecordset(strSQL)

         Return True
      Catch ex As Exception
         Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
      End Try
   End Function


   ''' <summary>
   ''' Same selection as ListaNuovo but for picks in state 'P', with xx_ aliases and tb_opnomest
   ''' added. When strNome is not blank, only picks whose tb_opnomest equals it are returned; a name
   ''' of spaces trims to empty and adds no filter.
   ''' </summary>
   Public Overridable Function ListaApri(ByVal strDitta As String, ByVal strNome As String, ByRef dttOut As DataTable) As Boolean
      Dim strSQL As String = ""

      Try
         strSQL = "SELECT tb_codpick AS xx_codpick, tb_desvett AS xx_desvett, an_descr1 AS xx_descr1, tb_opnomest, tm_magaz AS xx_magaz, " & _
                                 "tp_note as xx_note, tp_tiporkp AS xx_tiporkp, dd_coddest AS xx_coddest, " & _
                                 "dd_nomdest AS xx_nomdest, ISNULL(dd_locdest, an_citta) AS xx_citta1, " & _
                                 "ISNULL(dd_capdest, an_cap) AS xx_cap1 " & _
                                 "FROM testpic " & _
                                 "LEFT JOIN tabpick ON (tabpick.codditt = testpic.codditt) AND (tb_codpick = tp_idpick) " & _
                                 "LEFT JOIN testprb ON (testpic.codditt = testprb.codditt) AND (tp_mxtipork = tm_tipork) AND (tp_mxanno = tm_anno) AND (tp_mxserie = tm_serie) AND (tp_mxnumdoc = tm_numdoc) " & _
                                 "LEFT JOIN tabvett ON (tabvett.codditt = testprb.codditt) AND (tb_codvett = tm_vettor) " & _
                                 "LEFT JOIN anagra ON (anagra.codditt = testpic.codditt) AND (an_conto = tp_conto) " & _
                                 "LEFT JOIN destdiv ON destdiv.codditt = testpic.codditt AND dd_conto = tp_conto AND dd_coddest = tm_coddest " & _
                                 "WHERE testpic.codditt = " & CStrSQL(strDitta) & " AND tb_chiuso = 'P' " & _
                                 " AND (tp_tiporkp = 'P' OR tp_tiporkp = 'G') AND tp_rigapick = 1 AND tm_vistato <> 'S'" & _
                                 NTSCStr(IIf(strNome.Trim() <> "", " AND tb_opnomest = " & CStrSQL(strNome), ""))
         dttOut = Me.OpenRecordset(strSQL)

         Return True
      Catch ex As Exception
         Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
      End Try
   End Function


   ''' <summary>
   ''' Fills two tables for choosing a UdC. dttOut lists each distinct pallet already used by the
   ''' pick's movpic rows, with its description when tpallet has one. dttOutPall holds the tpallet
   ''' record whose code is the negated pick id, so pick 42 looks up pallet -42. In both tables val
   ''' and cod carry the same id.
   ''' </summary>
   Public Overridable Function ApriUdC(ByVal strDitta As String, ByVal lIdPick As Integer, ByRef dttOut As DataTable, ByRef dttOutPall As DataTable) As Boolean
      Dim strSQL As String = ""

      Try
         ' Carica le UdC esistenti nel pick.
         strSQL = "SELECT DISTINCT mp_idpall AS val, mp_idpall AS cod, tp_despall " &
                  " FROM movpic    LEFT JOIN tpallet ON tpallet.codditt = movpic.codditt AND mp_idpall = tp_idpall " &
                  " WHERE movpic.codditt = " & CStrSQL(strDitta) & "  " &
                  " AND mp_idpick = " & lIdPick

         dttOut = Me.OpenRecordset(strSQL)

         strSQL = "SELECT tp_idpall AS val, tp_idpall AS cod, tp_despall FROM tpallet " & _
                  "WHERE codditt = " & CStrSQL(strDitta) & _
                  " AND tp_idpall = " & CStrSQL(-lIdPick)

         dttOutPall = Me.OpenRecordset(strSQL)

         Return True
      Catch ex As Exception
         Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
      End Try
   End Function


   ''' <summary>
   ''' Loads the pick's movpic rows into table MOVPIC of a new DataSet and its testpic rows into
   ''' TESTPIC of the same DataSet, then marks the pick as open by strNome. strWhere arrives as a
   ''' one-letter code and is turned into SQL; it is ByVal, so the caller's value is unchanged.
   ''' </summary>
   Public Overridable Function ApriPick(ByVal strDitta As String, ByVal lIdPick As Integer, ByVal strWhere As String, _
                                        ByVal strNome As String, ByVal strUdC As String, ByRef dsOut As DataSet) As Boolean
      Dim strSQL As String = ""

      Try
         ' Codes compare the picked quantity mp_quantriscr with mp_quant. N keeps rows still
         ' short, S keeps rows fully or over picked, R keeps rows not picked at all, and M keeps
         ' rows with any pick. Any other code, including blank, adds no filter. Example: mp_quant
         ' 10 and mp_quantriscr 4 pass N and M but not S or R.
         Select Case strWhere
            Case "N"
               strWhere = " AND mp_quant > mp_quantriscr"
            Case "S"
               strWhere = " AND mp_quant <= mp_quantriscr"
            Case "R"
               strWhere = " AND mp_quantriscr = 0"
            Case "M"
               strWhere = " AND mp_quantriscr > 0"
            Case Else
               strWhere = ""
         End Select

         ' Rows are kept if they belong to the chosen UdC or have nothing picked yet, so untouched
         ' rows appear whatever pallet is selected. The INNER JOINs drop rows with no artico
         ' record or no 'W' movprb line. The artmaga location is NULL when the article has no
         ' record for the line's warehouse.
         strSQL = "SELECT movpic.*, am_ubicaz AS xx_ubica, mm_ubicaz AS xx_ubicm, ar_ubicaz, ar_ubicst, mm_descr AS xx_descr, " & _
                  "       mm_codnomc AS xx_codnomc, 0 AS xx_proposta " & _
                  "FROM movpic " & _
                  "INNER JOIN artico ON artico.codditt = movpic.codditt AND ar_codart = mp_codart " & _
                  "INNER JOIN movprb ON movprb.codditt = movpic.codditt AND mm_tipork = 'W' " & _
                  "       AND mm_anno = mp_mxanno AND mm_serie = mp_mxserie AND mm_numdoc = mp_mxnumdoc AND mm_riga = mp_mxriga " & _
                  "LEFT JOIN artmaga ON artmaga.codditt = movpic.codditt AND am_codart = mp_codart AND am_codmaga = mm_magaz " & _
                  "WHERE movpic.codditt = " & CStrSQL(strDitta) & " AND mp_idpick = " & lIdPick & _
                  "   AND (mp_idpall = " & CStrSQL(strUdC) & " OR mp_quantriscr = 0)" & strWhere
         dsOut = Me.OpenRecordset(strSQL, , "MOVPIC")

         strSQL = "SELECT testpic.* FROM testpic WHERE codditt = " & CStrSQL(strDitta) & _
                  " AND tp_idpick = " & lIdPick
         ' Passing dsOut adds TESTPIC to the DataSet created above instead of returning a new one.
         Me.OpenRecordset(strSQL, , "TESTPIC", dsOut)

         If Not SetStatus(strDitta, lIdPick, strNome, "N") Then Return False

         Return True
      Catch ex As Exception
         Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
      End Try
   End Function


   ''' <summary>
   ''' Sets the pick's tabpick status and operator, then updates tm_vistato on the document headers
   ''' linked by testpic rows flagged tp_flchiusa = 'S'. All of this runs inside one transaction on
   ''' a dedicated connection, so the two tables change together.
   ''' </summary>
   Public Overridable Function SetStatus(ByVal strDitta As String, ByVal lIdPick As Integer, ByVal strNome As String, ByVal strStatus As String) As Boolean
      Dim cnMov As DbConnection = Nothing
      Dim dttRork As DataTable
      Dim i As Integer
      Dim strSQL As String = ""

      Try
         cnMov = Me.ApriDB()
         Me.ApriTrans(cnMov)

         strSQL = "UPDATE tabpick SET tb_chiuso = " & CStrSQL(strStatus) & ", tb_opnomest = " & _
                  CStrSQL(strNome) & " WHERE codditt = " & CStrSQL(strDitta) & _
                  " AND tb_codpick = " & lIdPick
         Me.Execute(strSQL, , cnMov)
         strSQL = "SELECT tp_mxtipork, tp_mxanno, tp_mxserie, tp_mxnumdoc, tp_totcoll, tp_pesonetto, tp_peso, tp_aspetto FROM testpic" & _
                  " WHERE codditt = " & CStrSQL(strDitta) & " AND tp_idpick = " & lIdPick & _
                  " AND tp_flchiusa = 'S'"
         dttRork = Me.OpenRecordset(strSQL, , cnMov)

         ' Status N on tabpick is written as T on the documents; other statuses are copied
         ' unchanged. Example: status "N" gives tb_chiuso 'N' and tm_vistato 'T'.
         If strStatus = "N" Then strStatus = "T"

         For i = 0 To dttRork.Rows.Count - 1
            With dttRork.Rows(i)
               ' Documents already at tm_vistato 'N' are left as they are, and so are rows whose
               ' tm_vistato is NULL, since they fail the <> test.
               strSQL = "UPDATE testprb SET tm_vistato = " & CStrSQL(strStatus) & _
                        ", tm_ultagg = " & CDataOraSQL(Now) & _
                        " WHERE codditt = " & CStrSQL(strDitta) & " AND tm_tipork = " & CStrSQL(.Item("tp_mxtipork")) & _
                        " AND tm_anno = " & NTSCInt(.Item("tp_mxanno")) & " AND tm_serie = " & CStrSQL(.Item("tp_mxserie")) & _
                        " AND tm_numdoc = " & NTSCInt(.Item("tp_mxnumdoc")) & _
                        " AND tm_vistato <> 'N' "
               Me.Execute(strSQL, , cnMov)
            End With
         Next

         Me.ChiudiTrans()
         cnMov.Close()

         Return True
      Catch ex As Exception
         ' Rolls back only if a transaction was opened and closes only a connection that was
         ' created; an error inside ApriDB leaves cnMov as Nothing.
         If IsInTrans Then Me.AnnullaTrans()
         If cnMov IsNot Nothing Then cnMov.Close()
         Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
      End Try
   End Function


   ''' <summary>
   ''' Writes the pending changes of the MOVPIC table: it inserts added rows, updates modified rows
   ''' together with their mpallet record, and deletes removed rows, in that order. Rows are chosen
   ''' by RowState, so unchanged rows produce no SQL.
   ''' </summary>
   Public Overridable Function SalvaMov(ByVal strDitta As String, ByVal dsPick As DataSet) As Boolean
      Dim rowMov As DataRow()
      Dim i As Integer
      Dim strSQL As String = ""

      Try
         rowMov = dsPick.Tables("MOVPIC").Select("", "", DataViewRowState.Added)
         For i = 0 To rowMov.Length - 1
            ' mp_ultagg is stamped before the statement is built, so the new time goes into the
            ' inserted values.
            rowMov(i)("mp_ultagg") = Now
            strSQL = "INSERT INTO movpic " & Me.GetQueryInsertField(dsPick.Tables("MOVPIC"), "mp_") & _
                     " VALUES " & Me.GetQueryInsertValue(dsPick.Tables("MOVPIC"), rowMov(i), "mp_")
            Me.Execute(strSQL)
         Next

         rowMov = dsPick.Tables("MOVPIC").Select("", "", DataViewRowState.ModifiedCurrent)
         For i = 0 To rowMov.Length - 1
            Dim rowMovPic As DataRow
            rowMovPic = rowMov(i)
            rowMov(i)("mp_ultagg") = Now
            strSQL = "UPDATE movpic SET " & Me.GetQueryUpdate(dsPick.Tables("MOVPIC"), rowMov(i), "mp_") & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND mp_idpick = " & NTSCInt(rowMovPic("mp_idpick")) & _
                     " AND mp_rigapick = " & NTSCInt(rowMovPic("mp_rigapick")) & _
                     " AND mp_riga = " & NTSCInt(rowMovPic("mp_riga"))
            Me.Execute(strSQL)
            ' Mirrors the picked data into mpallet: the picked quantity and packages become
            ' mpallet's mp_quant and mp_colli, and a blank matric is stored as a single space. The
            ' target is found through the Original mp_idpall and mp_rigapall. If the row was moved
            ' to another pallet or pallet line, the old mpallet record is therefore found and
            ' rewritten with the new id and line.
            strSQL = "UPDATE mpallet SET mp_fase = " & NTSCInt(rowMovPic("mp_fase")) & _
                     ", mp_quant = " & CDblSQL(NTSCDec(rowMovPic("mp_quantriscr"))) & _
                     ", mp_unmis = " & CStrSQL(rowMovPic("mp_unmis")) & _
                     ", mp_colli = " & CDblSQL(NTSCDec(rowMovPic("mp_colliriscr"))) & _
                     ", mp_barcode = " & CStrSQL(rowMovPic("mp_barcode")) & _
                     ", mp_lotto = " & NTSCInt(rowMovPic("mp_lotto")) & _
                     ", mp_matric = " & CStrSQL(IIf(NTSCStr(rowMovPic("mp_matric")).Trim() = "", " ", rowMovPic("mp_matric"))) & _
                     ", mp_commeca = " & NTSCInt(rowMovPic("mp_commeca")) & _
                     ", mp_tctaglia = " & CStrSQL(rowMovPic("mp_tctaglia")) & _
                     ", mp_tcindtagl = " & NTSCInt(rowMovPic("mp_tcindtagl")) & _
                     ", mp_codalflot = " & CStrSQL(rowMovPic("mp_codalflot")) & _
                     ", mp_datscadlot = " & CDataSQL(NTSCDate(rowMovPic("mp_datscadlot"))) & _
                     ", mp_idpall = " & CStrSQL(rowMovPic("mp_idpall")) & _
                     ", mp_riga = " & NTSCInt(rowMov(i)("mp_rigapall")) & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND mp_idpall = " & CStrSQL(rowMov(i)("mp_idpall", DataRowVersion.Original)) & _
                     " AND mp_riga = " & NTSCInt(rowMov(i)("mp_rigapall", DataRowVersion.Original))

            Me.Execute(strSQL)

         Next
         ' Deleted rows expose only their Original version, hence the explicit DataRowVersion on
         ' every key.
         rowMov = dsPick.Tables("MOVPIC").Select("", "", DataViewRowState.Deleted)
         For i = 0 To rowMov.Length - 1
            strSQL = "DELETE FROM movpic WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND mp_idpick = " & NTSCInt(rowMov(i)("mp_idpick", DataRowVersion.Original)) & _
                     " AND mp_rigapick = " & NTSCInt(rowMov(i)("mp_rigapick", DataRowVersion.Original)) & _
                     " AND mp_riga = " & NTSCInt(rowMov(i)("mp_riga", DataRowVersion.Original))
            Me.Execute(strSQL)
         Next

         Return True
      Catch ex As Exception
         Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
      End Try
   End Function


   ''' <summary>
   ''' Runs the same insert, update and delete sequence as SalvaMov for the TESTPIC table, keyed by
   ''' tp_idpick and tp_rigapick, and stamps tp_ultagg on added and modified rows. No other table is
   ''' touched.
   ''' </summary>
   Public Overridable Function SalvaTest(ByVal strDitta As String, ByVal dsPick As DataSet) As Boolean
      Dim rowMov As DataRow()
      Dim i As Integer
      Dim strSQL As String = ""

      Try
         rowMov = dsPick.Tables("TESTPIC").Select("", "", DataViewRowState.Added)
         For i = 0 To rowMov.Length - 1
            rowMov(i)("tp_ultagg") = Now
            strSQL = "INSERT INTO testpic " & Me.GetQueryInsertField(dsPick.Tables("TESTPIC"), "tp_") & _
                     " VALUES " & Me.GetQueryInsertValue(dsPick.Tables("TESTPIC"), rowMov(i), "tp_")
            Me.Execute(strSQL)
         Next

         rowMov = dsPick.Tables("TESTPIC").Select("", "", DataViewRowState.ModifiedCurrent)
         For i = 0 To rowMov.Length - 1
            rowMov(i)("tp_ultagg") = Now
            strSQL = "UPDATE testpic SET " & Me.GetQueryUpdate(dsPick.Tables("TESTPIC"), rowMov(i), "tp_") & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND tp_idpick = " & NTSCInt(rowMov(i)("tp_idpick")) & _
                     " AND tp_rigapick = " & NTSCInt(rowMov(i)("tp_rigapick"))
            Me.Execute(strSQL)
         Next

         rowMov = dsPick.Tables("TESTPIC").Select("", "", DataViewRowState.Deleted)
         For i = 0 To rowMov.Length - 1
            strSQL = "DELETE FROM testpic WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND tp_idpick = " & NTSCInt(rowMov(i)("tp_idpick", DataRowVersion.Original)) & _
                     " AND tp_rigapick = " & NTSCInt(rowMov(i)("tp_rigapick", DataRowVersion.Original))
            Me.Execute(strSQL)
         Next

         Return True
      Catch ex As Exception
         Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
      End Try
   End Function


   ''' <summary>
   ''' Inserts one barcode record for the article with quantity 1 and type 'E'. The given date and
   ''' time fill both the insertion and the last-update fields.
   ''' </summary>
   Public Overridable Function MemorizzaBC(ByVal strDitta As String, ByVal strBC As String, ByVal strCodart As String, ByVal lFase As Integer, ByVal strUnmis As String, ByVal strTaglia As String, ByVal lOra As Integer, ByVal dtData As Date) As Boolean
      Dim strSQL As String = ""

      Try
         strSQL = "INSERT INTO barcode (codditt, bc_codart, bc_code, bc_datins, bc_orins, bc_unmis, bc_quant, bc_datagg, bc_oragg, bc_tipo, bc_tagl, bc_fase) " & _
                  "VALUES (" & CStrSQL(strDitta) & ", " & CStrSQL(strCodart) & ", " & CStrSQL(strBC) & ", " & CDataSQL(dtData) & ", " & lOra & ", " & CStrSQL(strUnmis) & ", 1, " & _
                             CDataSQL(dtData) & ", " & lOra & ", " & CStrSQL("E") & ", " & CStrSQL(strTaglia) & ", " & lFase & ")"
         Me.Execute(strSQL)

         Return True
      Catch ex As Exception
         Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
      End Try
   End Function

   ''' <summary>
   ''' Returns every barcode of the article with its bc_tagl value, the code aliased as xx_barcode;
   ''' an article with none yields an empty table.
   ''' </summary>
   Public Overridable Function TrovaBC(ByVal strDitta As String, ByVal strCodart As String, ByRef dttOut As DataTable) As Boolean
      Dim strSQL As String = ""

      Try
         strSQL = "SELECT bc_code AS xx_barcode, bc_tagl FROM barcode WHERE codditt = " & CStrSQL(strDitta) & " AND bc_codart = " & CStrSQL(strCodart)
         dttOut = Me.OpenRecordset(strSQL)

         Return True
      Catch ex As Exception
         Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
      End Try
   End Function


End Class
