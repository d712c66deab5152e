' Queries and updates the company database: it picks the dominant mm_codiva of a document, a
' register's tb_seriedef, the next pn_numpar, and the cause F closings in a date range together
' with the movcassa rows each closing covers. Posting inserts the prepared prinot rows, may add
' one scaden instalment per row, and then stamps every movcassa row with mc_datreg and mc_numreg.
' Deleting finds prinot and scaden rows through that same date and number. Every method rethrows
' failures as NTSException, built by GestError with the SQL text in progress.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__ERRC
Imports SytaVan.CLE__ANAG
Imports SytaVan.CLE__DIZS
Imports SytaVan.CLE__PERI
Imports SytaVan.CLE__AGEN
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__MAGA

Partial Public Class CLDVEPNFA
  Inherits CLD__BASE

  ''' <summary>
  ''' Returns the mm_codiva whose movmag rows add up to the largest mm_valore for the given
  ''' document, skipping codes whose tabciva tb_aliq is zero, or 0 when no row matches. Example:
  ''' code 10 totalling 300 and code 22 totalling 500 give 22.
  ''' </summary>
  Public Overridable Function GetMaxCodivaMovmag(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Integer

    Dim rsTmp As DataTable
    Dim lCodiva As Integer = 0
    Dim strSQL As String = ""

    rsTmp = New DataTable
    Try

      strSQL = "SELECT TOP 1 mm_codiva, sum(mm_valore) as xx_valore " & _
               " FROM" & strJoinTestmagMovmag & " INNER JOIN tabciva ON movmag.mm_codiva = tabciva.tb_codciva " & _
               " WHERE testmag.codditt = " & cStrSQL(strDitta) & _
               " AND tabciva.tb_aliq <> 0"
      ' For these five type codes the key values are matched against tm_tiporkfat, tm_annfat,
      ' tm_alffat and tm_numfat instead of the document's own tm_tipork, tm_anno, tm_serie and
      ' tm_numdoc.
      If strTipork = "D" Or strTipork = "K" Or strTipork = "P" Or strTipork = "£" Or strTipork = "(" Then
        strSQL = strSQL & _
                 " AND tm_tiporkfat = " & cStrSQL(strTipork) & _
                 " AND tm_annfat = " & nAnno & _
                 " AND tm_alffat = " & cStrSQL(strSerie) & _
                 " AND tm_numfat = " & lNumdoc
      Else
        strSQL = strSQL & _
                 " AND tm_tipork = " & cStrSQL(strTipork) & _
                 " AND tm_anno = " & nAnno & _
                 " AND tm_serie = " & cStrSQL(strSerie) & _
                 " AND tm_numdoc = " & lNumdoc
      End If
      ' Grouping per code and sorting the totals in descending order lets TOP 1 keep only the
      ' largest; on a tie, the database decides which row comes first.
      strSQL = strSQL & " GROUP BY mm_codiva " & _
               " ORDER BY sum(mm_valore) DESC"

      rsTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
      If rsTmp.Rows.Count > 0 Then
        lCodiva = NTSCInt(rsTmp.Rows(0).Item("mm_codiva"))
      End If

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    Finally
      ' Runs after the value has already been copied into lCodiva, so emptying the table does not
      ' change the result.
      rsTmp.Clear()
    End Try

    Return lCodiva

  End Function

  ''' <summary>
  ''' Walks from the register code tb_codrepc through tabrepc and tabrere to tabstab, and returns
  ''' that tabstab's tb_seriedef.
  ''' </summary>
  Public Overridable Function SerieNegozio(ByVal strDitta As String, ByVal strNomePC As String) As String

    Dim strSQL As String = ""

    Try
      strSQL = "SELECT tb_seriedef " & _
               " FROM tabstab " & _
               "  INNER JOIN tabrere ON tabstab.codditt = tabrere.codditt AND tabstab.tb_codstab = tabrere.tb_codstab " & _
               "  INNER JOIN tabrepc ON tabrere.codditt = tabrepc.codditt AND tabrere.tb_codrere = tabrepc.tb_codrere " & _
               " WHERE tabrepc.codditt = " & CStrSQL(strDitta) & _
               "  AND tb_codrepc = " & CStrSQL(strNomePC)

      ' Rows(0) expects the join to find a row; if it finds none, the index error is caught and
      ' rethrown as NTSException, and if it finds several, the first returned row wins.
      Return NTSCStr(OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing).Rows(0)("tb_seriedef"))

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try

  End Function

  ''' <summary>
  ''' Returns one more than the highest pn_numpar in prinot for the company, year and series; ISNULL
  ''' turns an empty set into 1. Example: existing 5, 7 and 12 give 13.
  ''' </summary>
  Public Overridable Function TrovaNuovoNumeroPartita(ByVal strDitta As String, _
                                                      ByVal lAnno As Integer, _
                                                      ByVal strSerie As String) As Integer

    Dim strSQL As String = ""

    Try

      strSQL = "SELECT ISNULL(MAX(pn_numpar), 0) + 1 AS xx_numpar " & _
               " FROM prinot " & _
               " WHERE codditt = " & CStrSQL(strDitta) & _
               "  AND pn_annpar = " & lAnno & _
               "  AND pn_alfpar = " & CStrSQL(strSerie)

      Return NTSCInt(OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing).Rows(0)("xx_numpar"))

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try

  End Function

  ''' <summary>
  ''' Inserts each row of dttPrinot into prinot, then writes mc_datreg and mc_numreg back to each
  ''' movcassa row by mc_progr. EliminaRegistrazioniMovimentiCassa later uses these values to find
  ''' the registration. Returns True or throws.
  ''' </summary>
  Public Overridable Function SalvaRegistrazioneMovimentoCassa(ByVal dttMovCassa As DataTable, ByVal dttPrinot As DataTable) As Boolean

    Dim dtrPrinot As DataRow
    Dim dtrMovcassa As DataRow
    Dim strSQL As String = ""
    ' Instalment number, passed ByRef to AggiungiNuovaScadenza, which increments it only after an
    ' insert, so created instalments are numbered 1, 2, 3 in order.
    Dim i As Integer = 1
    Dim strInsertPrinot As String = ""

    Try

      ' The column list is built once from dttPrinot's columns with the pn_ prefix and reused in
      ' front of each row's VALUES.
      strInsertPrinot = "INSERT INTO prinot " & GetQueryInsertField(dttPrinot, "pn_", "") & " VALUES "

      For Each dtrPrinot In dttPrinot.Rows
        strSQL = strInsertPrinot & GetQueryInsertValue(dttPrinot, dtrPrinot, "pn_", "")

        Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
        ' xx_newcred and mc_codpaga are read from the first movcassa row only and apply to every
        ' prinot row, so dttMovCassa needs at least one row.
        If NTSCStr(dttMovCassa.Rows(0)("xx_newcred")) = "S" Then
          AggiungiNuovaScadenza(dtrPrinot, NTSCInt(dttMovCassa.Rows(0)("mc_codpaga")), i)
        End If
      Next

      For Each dtrMovcassa In dttMovCassa.Rows()
        ' codditt is taken from the first prinot row, so each movement is updated under that
        ' company.
        strSQL = "UPDATE movcassa SET mc_datreg = " & CDataSQL(NTSCDate(dtrMovcassa("mc_datreg"))) & ", " & _
                 "                    mc_numreg = " & NTSCInt(dtrMovcassa("mc_numreg")) & _
                 " WHERE codditt = " & CStrSQL(dttPrinot.Rows(0)("codditt")) & _
                 "   AND mc_progr = " & NTSCInt(dtrMovcassa("mc_progr"))
        Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
      Next

      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try

  End Function

  ''' <summary>
  ''' Inserts one scaden instalment that mirrors a prinot row, unless the account's ANAGRA row has
  ''' an_tipo S or an_scaden other than S; in that case it returns True with nothing inserted and
  ''' the counter unchanged.
  ''' </summary>
  Public Overridable Function AggiungiNuovaScadenza(ByVal dtrPrinot As DataRow, _
                                                    ByVal lCodpaga As Integer, _
                                                    ByRef lCounter As Integer) As Boolean

    Dim dttAnagra As New DataTable
    Dim dttTabpaga As New DataTable
    Dim dttTmp As New DataTable
    Dim strSQL As String = ""

    Try

      ValCodiceDb(NTSCStr(dtrPrinot.Item("pn_conto")), NTSCStr(dtrPrinot.Item("codditt")), "ANAGRA", "N", "", dttAnagra, "", "", "")
      ' Relies on dttAnagra holding a row after ValCodiceDb; if it is empty, the index error
      ' surfaces as NTSException.
      If NTSCStr(dttAnagra.Rows(0)("an_tipo")) = "S" OrElse NTSCStr(dttAnagra.Rows(0)("an_scaden")) <> "S" Then
        Return True
      End If
      ValCodiceDb(NTSCStr(lCodpaga), NTSCStr(dtrPrinot.Item("codditt")), "TABPAGA", "N", "", dttTabpaga, "", "", "")

      ' The due date is pn_datreg, and both the previous and original due dates are pn_datdoc.
      ' sc_importo keeps the sign of pn_importo while sc_importoda is its absolute value, so
      ' -120.50 is stored as -120.50 and 120.50. sc_datreg and sc_numreg copy the registration,
      ' which is what the deletion path matches on.
      strSQL = "INSERT INTO scaden (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, " & _
                                   " sc_numrata, sc_datsca, sc_dtprevip, sc_datscadorig, " & _
                                   " sc_causale, sc_descr, sc_darave, sc_importo, sc_importoda, " & _
                                   " sc_insolu, sc_codpaga, sc_codstpg, sc_tippaga, " & _
                                   " sc_controp, sc_salcon, " & _
                                   " sc_flsta, sc_fldis, sc_dtdist, sc_opdist, sc_coddest, sc_bolli, sc_speins, sc_anneff, sc_numeff, sc_anndist, sc_numdist, " & _
                                   " sc_datreg, sc_numreg, sc_rgsaldato, sc_integr, sc_ultagg) " & _
               " VALUES (" & CStrSQL(dtrPrinot.Item("codditt")) & ", " & _
                       NTSCInt(dtrPrinot.Item("pn_conto")) & ", " & _
                       NTSCInt(dtrPrinot.Item("pn_annpar")) & ", " & _
                       CStrSQL(dtrPrinot.Item("pn_alfpar")) & ", " & _
                       NTSCInt(dtrPrinot.Item("pn_numpar")) & ", " & _
                       lCounter & ", " & _
                       CDataSQL(NTSCDate(dtrPrinot.Item("pn_datreg"))) & ", " & _
                       CDataSQL(NTSCDate(dtrPrinot.Item("pn_datdoc"))) & ", " & _
                       CDataSQL(NTSCDate(dtrPrinot.Item("pn_datdoc"))) & ", " & _
                       NTSCInt(dtrPrinot.Item("pn_causale")) & ", ' ', " & _
                       CStrSQL(dtrPrinot.Item("pn_darave")) & ", " & _
                       CDblSQL(NTSCDec(dtrPrinot.Item("pn_importo"))) & ", " & _
                       CDblSQL(Math.Abs(NTSCDec(dtrPrinot.Item("pn_importo")))) & ", " & _
                        " 'N', " & _
                       lCodpaga & ", " & _
                       NTSCInt(dttTabpaga.Rows(0).Item("tb_codstpg")) & ", " & _
                       NTSCInt(dttTabpaga.Rows(0).Item("tb_tippaga")) & ", " & _
                       "0, ' ', 'N', 'N', NULL, '', 0, 0, 0, 0, 0, 0, 0, " & _
                       CDataSQL(NTSCDate(dtrPrinot.Item("pn_datreg"))) & ", " & _
                       NTSCInt(dtrPrinot.Item("pn_numreg")) & ", " & _
                       "0, 'N', " & CDataOraSQL(Now()) & ") "

      Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

      ' Clears only the local copy of the reference; the caller's row is untouched.
      dtrPrinot = Nothing
      ' Counts up only after a successful insert, so skipped rows leave no gaps in sc_numrata.
      lCounter += 1

      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try

  End Function

  ''' <summary>
  ''' Returns codditt, mc_codrepc, mc_datmov and mc_oramovi of the cause F movements inside the
  ''' inclusive date range, which is the row shape TrovaMovimentiDiCassa reads from dtrChiusura.
  ''' </summary>
  Public Overridable Function TrovaChiusureDiCassa(ByVal strDitta As String, _
                                                    ByVal strDatini As String, _
                                                    ByVal strDatfin As String) As DataTable

    Dim strSQL As String = ""

    Try

      strSQL = "SELECT codditt, mc_codrepc, mc_datmov, mc_oramovi FROM movcassa " & _
               " WHERE codditt = " & CStrSQL(strDitta) & _
               "   AND mc_causale = 'F' " & _
               "   AND mc_datmov BETWEEN " & CDataSQL(strDatini) & " AND " & CDataSQL(strDatfin)

      Return OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try

  End Function

  ''' <summary>
  ''' Returns the register's movements strictly before the closing's date and time, starting at the
  ''' latest cause V movement at or before the closing. With no such V movement, the inner join
  ''' returns no rows.
  ''' </summary>
  Public Overridable Function TrovaMovimentiDiCassa(ByVal dtrChiusura As DataRow, bContabilizzati As Boolean) As DataTable

    Dim strSQL As String = ""

    Try

      ' The subquery includes a V at exactly the closing time, while the outer filter stops
      ' strictly before it. Example: a closing at 18.00 on day D whose last earlier V is at 08.00
      ' on D returns movements from 08.00 on D up to 17.59. tmp is joined only on codditt, because
      ' the register filter is repeated in both queries. The tabreto join drops movements without
      ' a matching register code.
      strSQL = "SELECT movcassa.* FROM movcassa " & _
               " INNER JOIN tabreto ON tabreto.codditt = movcassa.codditt AND tb_codreto = mc_codreto " & _
               " INNER JOIN (SELECT TOP 1 codditt, mc_datmov, mc_oramovi FROM movcassa " & _
               "             WHERE codditt = " & CStrSQL(dtrChiusura("codditt")) & _
               "               AND mc_codrepc = " & CStrSQL(dtrChiusura("mc_codrepc")) & _
               "               AND ((mc_datmov = " & CDataSQL(NTSCDate(dtrChiusura("mc_datmov"))) & _
                                  " AND mc_oramovi <= " & CDblSQL(NTSCDec(dtrChiusura("mc_oramovi"))) & ") " & _
               "                OR mc_datmov < " & CDataSQL(NTSCDate(dtrChiusura("mc_datmov"))) & ")" & _
               "                AND mc_causale = 'V'" & _
               "              ORDER BY mc_datmov DESC, mc_oramovi DESC) AS tmp ON tmp.codditt = movcassa.codditt AND ((movcassa.mc_datmov = tmp.mc_datmov AND movcassa.mc_oramovi >= tmp.mc_oramovi) " & _
               "                                                                                        OR  movcassa.mc_datmov > tmp.mc_datmov)" & _
               " WHERE movcassa.codditt = " & CStrSQL(dtrChiusura("codditt")) & _
               "   AND movcassa.mc_codrepc = " & CStrSQL(dtrChiusura("mc_codrepc")) & _
               "   AND ((movcassa.mc_datmov = " & CDataSQL(NTSCDate(dtrChiusura("mc_datmov"))) & _
                      " AND movcassa.mc_oramovi < " & CDblSQL(NTSCDec(dtrChiusura("mc_oramovi"))) & ")  " & _
               "    OR movcassa.mc_datmov < " & CDataSQL(NTSCDate(dtrChiusura("mc_datmov"))) & ") "

      ' The 1900 sentinel date in mc_datreg marks a movement not yet registered, until
      ' SalvaRegistrazioneMovimentoCassa writes the real date. The unposted branch also keeps only
      ' movements whose tabreto row has tb_contab S.
      If bContabilizzati Then
        strSQL += "   AND movcassa.mc_datreg <> " & CDataSQL(New Date(1900, 1, 1))
      Else
        strSQL += "   AND movcassa.mc_datreg = " & CDataSQL(New Date(1900, 1, 1)) & _
                  "   AND tb_contab = 'S' "
      End If

      Return OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try

  End Function

  ''' <summary>
  ''' For each movement, deletes the prinot rows that carry its mc_datreg and mc_numreg, then
  ''' handles the linked instalments; the movcassa rows themselves are left unchanged.
  ''' </summary>
  Public Overridable Function EliminaRegistrazioniMovimentiCassa(ByVal strDitta As String, ByVal dttMovimenti As DataTable) As Boolean

    Dim dtrMovcassa As DataRow
    Dim strSQL As String = ""

    Try

      For Each dtrMovcassa In dttMovimenti.Rows
        strSQL = "DELETE FROM prinot " & _
                 " WHERE codditt = " & CStrSQL(strDitta) & _
                 " AND pn_datreg = " & CDataSQL(NTSCDate(dtrMovcassa("mc_datreg"))) & _
                 " AND pn_numreg = " & NTSCInt((dtrMovcassa("mc_numreg")))
        Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

        strSQL = "UPDATE scaden SET sc_flsaldato = 'N', sc_dtsaldato = " & CDataSQL(New Date(1900, 1, 1)) & ", sc_rgsaldato = 0 " & _
                 " WHERE codditt = " & CStrSQL(strDitta) & _
                 " AND sc_dtsaldato = " & CDataSQL(NTSCDate(dtrMovcassa("mc_datreg"))) & _
                 " AND sc_rgsaldato = " & NTSCInt((dtrMovcassa("mc_numreg")))
        ' The result of Execute is taken as the affected row count. When instalments were settled
        ' by this registration, they are reset to unsettled and kept. When none were, the
        ' instalments that AggiungiNuovaScadenza created under this registration are deleted
        ' instead.
        If Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing) = 0 Then
          strSQL = "DELETE FROM scaden " & _
                   " WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND sc_datreg = " & CDataSQL(NTSCDate(dtrMovcassa("mc_datreg"))) & _
                   " AND sc_numreg = " & NTSCInt((dtrMovcassa("mc_numreg")))
          Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
        End If
      Next

      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try

  End Function


End Class
