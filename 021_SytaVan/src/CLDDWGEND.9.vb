' Computes cost values for rows of the dwarehe table and checks dwarehe codes against related
' tables. RiempiTtdwcostSP runs a stored procedure with a cost instance id, a date range and a
' cost type, holding a TTKEYS instance for the length of that call. AggiornaCosto reads the
' TTDWCOST rows for the instance id in dttPar, multiplies their unit cost into each quantity
' column, and then resets that instance. It can then overwrite job-order rows with the latest
' historical unit cost from stock movements. ValidaDatiDWAREHE returns dwarehe codes that have no
' match in a linked table.
Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports Microsoft.VisualBasic
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP


Partial Public Class CLDDWGEND
  Inherits CLD__BASE
  ''' <summary>
  ''' Settings are read by name from dttPar: strDitta, lIITTDwcost, bUsaCostoCommessa, strDadata and
  ''' strAdata.
  ''' </summary>
  Public Overridable Function AggiornaCosto(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet) As Boolean
    Dim strSQL As String = ""
    Dim dtsDwarehe As DataSet = Nothing
    Dim dtsMovMag As DataSet = Nothing

    Try

      'Faccio la somma dei costi dei vari record
      strSQL = "UPDATE dwarehe " & _
               "SET dw_costorel = (TTDWCOST.tt_costoun * dw_quant) / dw_perqta, " & _
                   "dw_costorelf = (TTDWCOST.tt_costoun * dw_quantfatt) / dw_perqta, " & _
                   "dw_scpcostorel = (TTDWCOST.tt_costoun * dw_scpquant) / dw_perqta, " & _
                   "dw_asccostorel = (TTDWCOST.tt_costoun * dw_ascquant) / dw_perqta " & _
               "FROM TTDWCOST " & _
               "WHERE dwarehe.codditt = TTDWCOST.codditt " & _
                 "AND dwarehe.dw_giorno = TTDWCOST.tt_giorno " & _
                 "AND dwarehe.dw_mese = TTDWCOST.tt_mese " & _
                 "AND dwarehe.dw_anno = TTDWCOST.tt_anno " & _
                 "AND dwarehe.dw_codart = TTDWCOST.tt_codart " & _
                 "AND dwarehe.dw_fase = TTDWCOST.tt_fase " & _
                 "AND dwarehe.codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
                 " AND TTDWCOST.instid = " & LeggidttPar(dttPar, "lIITTDwcost") & _
                 " AND dwarehe.dw_scenario = 1" & _
                 " AND dwarehe.dw_tipo IN ('VEN', 'SCP', 'ASC')"

      ' Only scenario 1 rows of type VEN, SCP or ASC that match TTDWCOST on company, day, month,
      ' year, article and phase are updated. For example, tt_costoun 10, dw_quant 6 and dw_perqta
      ' 2 give dw_costorel = 30.
      Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
      ' Releases the TTDWCOST instance once its costs have been written.
      ResetTblInstId("TTDWCOST", False, NTSCInt(LeggidttPar(dttPar, "lIITTDwcost")))

      ' The job-order pass covers only rows with a non-zero dw_commeca whose dw_datmov lies in the
      ' given range. Unlike the first update, it is not limited by TTDWCOST.
      If CBool(LeggidttPar(dttPar, "bUsaCostoCommessa")) = True Then

        'Eseguo la select che mi fa vedere se il codice articolo sia gestito a commessa.
        strSQL = "SELECT dw_progr, dw_datmov, dw_codart, dw_fase, dw_commeca " & _
                 "FROM dwarehe " & _
                 "WHERE codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
                 " AND dw_scenario = 1" & _
                 " AND dw_tipo IN ('VEN', 'SCP', 'ASC')" & _
                 " AND dw_commeca <> 0 " & _
                 " AND dw_datmov BETWEEN " & CDataSQL(LeggidttPar(dttPar, "strDadata")) & _
                                    " AND " & CDataSQL(LeggidttPar(dttPar, "strAdata")) & _
                 " ORDER BY dw_codart, dw_fase, dw_datmov"

        dtsDwarehe = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "DWAREHE", Nothing, Nothing)

        ' Runs one lookup per dwarehe row, so the number of queries grows with the row count.
        For i As Integer = 0 To dtsDwarehe.Tables("DWAREHE").Rows.Count - 1

          With dtsDwarehe.Tables("DWAREHE").Rows(i)

            'Se il movimento è gestito a commessa eseguo la select che mi va a vedere il costo storico
            strSQL = "SELECT TOP 1 (mm_valore / mm_quant) As Costo " & _
                     "FROM movmag " & _
                     "INNER JOIN keymag ON movmag.codditt = keymag.codditt " & _
                                      "AND movmag.mm_tipork = keymag.km_tipork " & _
                                      "AND movmag.mm_anno = keymag.km_anno " & _
                                      "AND movmag.mm_serie = keymag.km_serie " & _
                                      "AND movmag.mm_numdoc = keymag.km_numdoc " & _
                                      "AND movmag.mm_riga = keymag.km_riga " & _
                     "WHERE keymag.codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
                       " AND km_aammgg <= " & CDataSQL(NTSCStr(.Item("dw_datmov"))) & _
                       " AND km_codart = " & CStrSQL(NTSCStr(.Item("dw_codart"))) & _
                       " AND km_fase = " & NTSCStr(.Item("dw_fase")) & _
                       " AND km_commeca = " & NTSCStr(.Item("dw_commeca")) & _
                       " AND km_carscar = 1 AND mm_quant <> 0 " & _
                         " ORDER BY km_aammgg DESC, km_numdoc DESC"

            ' Costo is mm_valore / mm_quant from the newest load movement (km_carscar = 1) on or
            ' before the row's date for the same article, phase and job. Ties on date go to the
            ' highest document number. For example, 150 / 3 gives 50.
            dtsMovMag = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "MOVMAG", Nothing, Nothing)

            ' When no movement matches, or Costo is empty, the row keeps the cost set by the first
            ' update.
            If dtsMovMag.Tables("MOVMAG").Rows.Count > 0 Then
              'Se ho preso il prezzo storico lo vado ad inserire nel costo
              If NTSCStr(dtsMovMag.Tables("MOVMAG").Rows(0).Item("Costo")) <> "" Then
                ' Multiplies by the raw quantities without dividing by dw_perqta and rounds to 2
                ' decimals. For example, a cost of 50 and a quantity of 4 give 200.00. The row is
                ' addressed by dw_progr within the company.
                strSQL = "UPDATE dwarehe " & _
                         "SET dw_costorel = Round((" & CDblSQL(NTSCDec(dtsMovMag.Tables("MOVMAG").Rows(0).Item("Costo"))) & " " & _
                                               "* dw_quant), 2), " & _
                             "dw_costorelf = Round((" & CDblSQL(NTSCDec(dtsMovMag.Tables("MOVMAG").Rows(0).Item("Costo"))) & " " & _
                                                 "* dw_quantfatt), 2), " & _
                             "dw_scpcostorel = Round((" & CDblSQL(NTSCDec(dtsMovMag.Tables("MOVMAG").Rows(0).Item("Costo"))) & " " & _
                                                   "* dw_scpquant), 2), " & _
                             "dw_asccostorel = Round((" & CDblSQL(NTSCDec(dtsMovMag.Tables("MOVMAG").Rows(0).Item("Costo"))) & " " & _
                                                   "* dw_ascquant), 2) " & _
                         "WHERE codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & _
                           " AND dw_progr = " & NTSCStr(.Item("dw_progr"))
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
              End If
            End If

          End With
        Next i
      End If

      ' Failures raise an exception rather than returning False.
      Return True

    Catch ex As Exception
      ' strSQL holds the statement of the step that failed, so it is passed into the error
      ' details.
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try

  End Function

  Public Overridable Function RiempiTtdwcostSP(ByVal strDitta As String, ByVal lIITTDwcost As Integer, ByVal strDtulap As String, ByVal strDadata As String, ByVal strAdata As String, ByVal strTipoCosto As String) As Boolean
    Dim strSQL As String = ""
    Dim lIITTKeys As Integer = 0

    Try
      'Creo la tabella d'appoggio TTKEYS, e mi prendo l'istance in cui è stata creata
      lIITTKeys = GetTblInstId("TTKEYS", False)

      ' The arguments are positional, so their order must match the parameter list of the stored
      ' procedure. Dates go through CDataSQL and text through CStrSQL.
      strSQL = "bussp_bsdwgend_calcolacosti " & CStrSQL(strDitta) & ", " & _
                                               lIITTDwcost.ToString & ", " & _
                                               CDataSQL(strDtulap) & ", " & _
                                               CDataSQL(strDadata) & ", " & _
                                               CDataSQL(strAdata) & ", " & _
                                               CStrSQL(strTipoCosto) & ", " & _
                                               lIITTKeys.ToString
      Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))

    Finally
      ' Runs on both success and failure, so the TTKEYS instance is released after the procedure
      ' call.
      ResetTblInstId("TTKEYS", False, lIITTKeys)
    End Try
  End Function

  ''' <summary>
  ''' dtrVerifiche supplies the column names campoDW and campoBUS, the table tabellaBUS and a comma
  ''' list in scenari. These values are inserted into the SQL as they are.
  ''' </summary>
  Public Overridable Function ValidaDatiDWAREHE(ByVal strDittaCorrente As String, ByVal dtrVerifiche As DataRow) As DataTable
    Dim strSQL As String = ""
    Dim bPerDitta As Boolean = False

    Try
      'Determina se la tabella è per ditta
      strSQL = "SELECT ot_perditta " & _
               "FROM ordertbl  " & _
               "WHERE ot_nometab = " & CStrSQL(dtrVerifiche.Item("tabellaBUS"))

      ' An ot_perditta value of "S" means the linked table holds rows per company. If no row
      ' exists for tabellaBUS, the Rows(0) access throws and is wrapped like any other error.
      bPerDitta = (NTSCStr(OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing).Rows(0).Item("ot_perditta")) = "S")

      'Verifica che ogni cod nella dwarehe sia presente nella tabella collegata
      strSQL = "SELECT DISTINCT dw_scenario, dw_datmov, " & NTSCStr(dtrVerifiche.Item("campoDW")) & " AS cod " & _
               " FROM dwarehe " & _
               " WHERE codditt = " & CStrSQL(strDittaCorrente) & _
               "   AND dw_scenario IN (" & NTSCStr(dtrVerifiche.Item("scenari")) & ") " & _
               "   AND " & NTSCStr(dtrVerifiche.Item("campoDW")) & " NOT IN ('0', '') " & _
               "   AND " & NTSCStr(dtrVerifiche.Item("campoDW")) & " NOT IN " & _
               "(SELECT DISTINCT " & NTSCStr(dtrVerifiche.Item("campoBUS")) & _
               "                                                      FROM " & NTSCStr(dtrVerifiche.Item("tabellaBUS"))
      ' Only a per-company table restricts the subquery to the current company; otherwise codes
      ' from every company count as present.
      If bPerDitta Then strSQL &= " WHERE codditt = " & CStrSQL(strDittaCorrente)
      strSQL &= ")"

      ' Returns dw_scenario, dw_datmov and cod for each distinct unmatched code, skipping '0' and
      ' empty values. An empty table means every code was found.
      Return OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function
End Class
