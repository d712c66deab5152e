' When quality management is on, this creates one inspection record for each body row flagged for
' inspection (ec_flcom = 'S') in a saved document. For each such row it looks up the sampling plan
' with CercaContrda and takes a new number from the "CL" numbering. It then works out the quantity
' to inspect from the plan's compcam scale and writes four things: a collaudi header, a COLLSOTL
' sub-lot row, one VALCOLL row per characteristic of the conformity table, and a KEYCOLL link back
' to the document row. Every statement runs on the connection the caller passes in, and TESTA row
' 0 supplies the company, year, series and number for all of them. In update mode, rows that
' already have a KEYCOLL link are skipped, so saving again does not create duplicate inspections.
Imports System.Math
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Data.Common
Imports SytaVan.CLDUTIP1

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

#Region "Pubbliche"

#Region "Implementazione classe CLDVEBOLL"

    ''' <summary>
    ''' Returns True when bModSQ is False, with nothing written, and True after every flagged row is
    ''' handled. Returns False when a sampling plan lookup fails; rows handled before that one keep
    ''' their inserted records. ds must hold TESTA with at least one row, plus a CORPO table. Only
    ''' strState "U" turns on the duplicate check.
    ''' </summary>
    Public Overridable Function SalvaDocumentoCOLLAUDI(ByVal strState As String, ByRef ds As DataSet, ByVal bModSQ As Boolean, ByRef dbConn As DbConnection) As Boolean

        Dim strSQL As String = ""
        Dim lNumA As Integer = 0
        Dim RsParzLott As New DataTable
        Dim RsCaratt As New DataTable
        Dim iCont As Integer = 0

        'wcodpcam = Piano di Campionamento
        Dim wCodPCam As Integer = 0
        'wcodclaq = Classe qualita'
        Dim wCodClaq As Integer = 0
        'wCodLivq = Livello qualita'
        Dim wCodLivq As Integer = 0
        ' Conformity table code. It goes to CercaContrda along with the plan, class and level
        ' codes, and is then written into the header and every characteristic row.
        Dim wCodtConf As Integer = 0

        ' Starts each row as the row's full quantity and can only be lowered to the scale's
        ' quantity further down.
        Dim wQtadacon As Decimal = 0
        Dim ValoreCar As String = " "
        Dim MerceNC As String = " "
        ' Result code written to VALCOLL. 'C' is kept unless a predefined value supplies its own
        ' vt_result.
        Dim tipoNonC As String = "C"

        Dim rstCtrl As New DataTable
        ' When True, cc_qtadacon is used as an absolute quantity. When False, it is read as a
        ' percentage of the row quantity.
        Dim trattaQtaContr As Boolean = False
        Dim objFields As DataRow
        Try

            'Se gestione della qualita' attivata effettuo operazioni SQL
            If bModSQ = False Then
                ' With quality management off there is nothing to record, so the save counts as
                ' successful.
                SalvaDocumentoCOLLAUDI = True
                GoTo ExitProc
            End If

            'Qual. per le righe del corpo
            For Each objFields In ds.Tables("CORPO").Select("ec_flcom = 'S'")

                ' Only in update mode can a row already have an inspection. On first insert the
                ' keycoll lookup is not needed.
                If strState = "U" Then
                    'Controllo che non sia gia' stata effettuata una registrazione di collaudo su questo riferimento
                    strSQL = "SELECT cm_annocoll, cm_progrcoll " &
                                "FROM   keycoll " &
                                "WHERE  codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & " AND " &
                                        "cm_tipork = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString) & " AND " &
                                        "cm_anno   = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) & " AND " &
                                        "cm_serie  = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) & " AND " &
                                        "cm_numdoc = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString) & " AND " &
                                        "cm_riga   = " & CStrSQL(objFields.Item("ec_riga").ToString)
                    ' Looks for a keycoll link written by an earlier save for this exact document
                    ' row: type, year, series, number and line.
                    RsCaratt = OpenRecordset(strSQL, DBTIPO.DBPRC, dbConn)

                    'Se per il riferimento in oggetto gia' effettuata registrazione di collaudo, salto la riga
                    If RsCaratt.Rows.Count > 0 Then
                        'Svuoto la tabella letta
                        RsCaratt.Clear()
                        ' Jumps to the end of the loop body, so no number is consumed and no rows
                        ' are inserted for an already linked line.
                        GoTo ProxRiga
                    End If
                End If

                'Cerco il piano di campionamento da utilizzare
                If CercaContrda(ds.Tables("TESTA").Rows(0).Item("codditt").ToString(),
                                    "BSVEBOLL",
                                    ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString(),
                                    NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_magimp")),
                                    NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_conto")),
                                    0, NTSCStr(objFields.Item("ec_codart")),
                                    NTSCInt(objFields.Item("ec_causale")),
                                    NTSCInt(objFields.Item("ec_fase")),
                                    NTSCDate(ds.Tables("TESTA").Rows(0).Item("et_datdoc")).ToShortDateString,
                                    True, wCodtConf, wCodPCam, wCodClaq, wCodLivq, dbConn) = False Then
                    ' A row with no usable plan stops the whole save. The following rows are not
                    ' processed.
                    SalvaDocumentoCOLLAUDI = False
                    GoTo ExitProc
                End If

                'Leggo la numerazione della registrazione di collaudo
                lNumA = LegNuma(ds.Tables("TESTA").Rows(0).Item("codditt").ToString,
                                "CL",
                                " ",
                                NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno")),
                                True,
                                dbConn)

                'Aggiorno la numerazione della registrazione di collaudo
                AggNuma(ds.Tables("TESTA").Rows(0).Item("codditt").ToString,
                        "CL",
                        " ",
                        NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno")),
                        lNumA,
                        False,
                        False,
                        "",
                        dbConn)

                'Trattamento quantita controllo
                wQtadacon = NTSCDec(objFields.Item("ec_quant"))

                ' trattaQtaContr is set only when the plan code is found in TABPCAM. Otherwise it
                ' stays False for this line.
                trattaQtaContr = False
                ' rstCtrl receives the TABPCAM row for the plan code. Its tb_tipoval decides how
                ' the scale quantity is read.
                If ValCodiceDb(CStr(wCodPCam),
                               ds.Tables("TESTA").Rows(0).Item("codditt").ToString,
                               "TABPCAM",
                               "N", "", rstCtrl, "", "", "") Then
                    ' "Q" marks a plan whose scale quantities are absolute. Any other value makes
                    ' them percentages.
                    If NTSCStr(rstCtrl.Rows(0)("tb_tipoval")) = "Q" Then
                        trattaQtaContr = True
                    Else
                        trattaQtaContr = False
                    End If
                End If

                'Leggo la quantita' da controllare 
                strSQL = "SELECT TOP 1 " &
                            "cc_qtadacon, " &
                            "cc_finoaqta " &
                            "FROM   compcam " &
                            "WHERE  codditt    = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & " AND " &
                            "       cc_codpcam = " & wCodPCam & " AND " &
                            "       cc_codclaq = " & wCodClaq & " AND " &
                            "       cc_codlivq = " & wCodLivq & " AND " &
                            "       cc_finoaqta >= " & CDblSQL(wQtadacon) & " " &
                            "ORDER BY cc_codpcam, cc_codclaq, cc_codlivq, cc_finoaqta"
                ' Picks the first scale band whose upper limit cc_finoaqta covers the row
                ' quantity. Example: with bands up to 100 and up to 500, a quantity of 250 matches
                ' the 500 band. If no band reaches the quantity, nothing is returned and the full
                ' quantity is inspected.
                RsCaratt = OpenRecordset(strSQL, DBTIPO.DBPRC, dbConn)

                If RsCaratt.Rows.Count > 0 Then
                    If Not trattaQtaContr Then
                        Dim decimali As Integer = 0

                        ' decimali receives the item's number of decimals, so the percentage
                        ' result is rounded like the item's quantities.
                        Call TrovaDecimali(ds.Tables("TESTA").Rows(0).Item("codditt").ToString, objFields.Item("ec_codart").ToString, decimali)

                        ' Turns the percentage into a quantity and writes it back into the fetched
                        ' row, so the comparison below uses it. Example: 10 percent of 250 gives
                        ' 25, rounded to the item's decimals.
                        RsCaratt.Rows(0).Item("cc_qtadacon") = ArrDbl((NTSCDec(RsCaratt.Rows(0).Item("cc_qtadacon")) * wQtadacon) / 100, decimali)
                    End If

                    ' The scale quantity replaces the row quantity only when it is not larger.
                    ' Example: a band quantity of 50 on a row of 30 leaves 30 to inspect.
                    If NTSCDec(objFields.Item("ec_quant")) >= NTSCDec(RsCaratt.Rows(0).Item("cc_qtadacon")) Then
                        wQtadacon = NTSCDec(RsCaratt.Rows(0).Item("cc_qtadacon"))
                    End If
                End If
                ' Emptied before the next reuse of RsCaratt inside the characteristic loop.
                RsCaratt.Clear()
                'Eseguo insert sulla testata del collaudo di qualita' per la riga in elaborazione
                strSQL = "INSERT INTO collaudi (codditt, ce_annocoll, ce_progrcoll, " &
                                              "ce_codtcon, ce_codpcam, ce_codclaq, ce_codlivq, " &
                                              "ce_dtcontr, ce_qtadacon, ce_qtacontr, " &
                                              "ce_result, ce_qtanconf, ce_insdati, " &
                                              "ce_trattato, ce_rilev, ce_codtdif, " &
                                              "ce_numdif) " &
                        "VALUES (" & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & ", " &
                                   NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno")) & ", " &
                                   lNumA & ", " &
                                   wCodtConf & ", " &
                                   wCodPCam & ", " &
                                   wCodClaq & ", " &
                                   wCodLivq & ", " &
                                   "null, " & CDblSQL(wQtadacon) & ", " &
                                   "0, 'C', " &
                                   "0, 'N', 'N', " &
                                   "null, 0, 0)"
                ' The header starts in an open state: no inspection date, nothing inspected yet,
                ' result 'C', no non-conforming quantity, no defects. Year and progressive lNumA
                ' form its key, which the following inserts share.
                Call Execute(strSQL, DBTIPO.DBPRC, dbConn)
                'Valorizzo la tabella che gestisce la presenza dei sottolotti che utilizzero' in fase di caricamento documenti da modello
                strSQL = "INSERT INTO COLLSOTL (codditt, csl_annocoll, csl_progrcoll, csl_sottolotto, csl_result, " &
                "csl_qtacontr, csl_codtdif)" &
                        " VALUES (" & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & ", " &
                        NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno")) & ", " &
                        lNumA & ", 0, 'C', 0, 0)"
                ' Creates sub-lot 0 for this inspection. The VALCOLL rows below use the same
                ' sub-lot number 0.
                Call Execute(strSQL, DBTIPO.DBPRC, dbConn)
                'Leggo le caratteristiche delle tabelle di conformita' in oggetto
                strSQL = "SELECT DISTINCT ct_codtcon, ct_ncampo, ct_tipcamp, ct_descamp " &
                         "FROM camtcon " &
                         "INNER JOIN comtcon ON camtcon.codditt = comtcon.codditt " &
                         "AND camtcon.ct_codtcon = comtcon.vt_codtcon " &
                         "AND camtcon.ct_ncampo = comtcon.vt_ncampo " &
                         "WHERE comtcon.codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & " " &
                         "AND camtcon.ct_codtcon = " & wCodtConf & " " &
                         "UNION " &
                         "SELECT DISTINCT ct_codtcon, ct_ncampo, ct_tipcamp, ct_descamp " &
                         "FROM camtcon " &
                         "LEFT OUTER JOIN comtcon ON camtcon.codditt = comtcon.codditt " &
                         "AND camtcon.ct_codtcon = comtcon.vt_codtcon " &
                         "AND camtcon.ct_ncampo = comtcon.vt_ncampo " &
                         "WHERE camtcon.codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & " AND " &
                         "camtcon.ct_codtcon = " & wCodtConf & " AND vt_codtcon Is Null AND vt_ncampo is Null " &
                         "ORDER BY ct_codtcon, ct_ncampo"
                ' The first half of the UNION gives the characteristics that have predefined
                ' values in comtcon. The second half gives those with none. Together they cover
                ' every field of the conformity table once, ordered by field number.
                RsParzLott = OpenRecordset(strSQL, DBTIPO.DBPRC, dbConn)

                'Ciclo sulla struttura della tabella di conformita'
                For iCont = 0 To RsParzLott.Rows.Count - 1
                    ' Reset for each characteristic, so values found for one field never carry
                    ' over to the next.
                    ValoreCar = " "
                    MerceNC = " "
                    tipoNonC = "C"
                    'Se il campo memorizza un valore predefinito leggo la parte di valore nelle tabelle di compatibilita'
                    If NTSCInt(RsParzLott.Rows(iCont).Item("ct_tipcamp")) = 7 Or
                       NTSCInt(RsParzLott.Rows(iCont).Item("ct_tipcamp")) = 20 Then
                        ' Types 7 and 20 take their defaults from the first predefined value,
                        ' ordered by vt_item.
                        strSQL = "SELECT TOP 1 " &
                                    "vt_valore, " &
                                    "vt_desval, " &
                                    "vt_result " &
                                 "FROM camtcon " &
                                 "INNER JOIN comtcon ON camtcon.codditt = comtcon.codditt " &
                                 "AND camtcon.ct_codtcon = comtcon.vt_codtcon " &
                                 "AND camtcon.ct_ncampo = comtcon.vt_ncampo " &
                                 "WHERE camtcon.codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & " AND " &
                                       "camtcon.ct_codtcon = " & wCodtConf & " AND " &
                                       "ct_ncampo = " & RsParzLott.Rows(iCont).Item("ct_ncampo").ToString & " AND " &
                                       "ct_tipcamp = " & RsParzLott.Rows(iCont).Item("ct_tipcamp").ToString &
                                 " ORDER BY vt_codtcon, vt_ncampo, vt_item"
                        RsCaratt = OpenRecordset(strSQL, DBTIPO.DBPRC, dbConn)

                        'Se ho trovato lo scaglione memorizzo i valori per eseguire la insert
                        If RsCaratt.Rows.Count > 0 Then
                            ' Type 7 takes only the result code. Type 20 also takes the value and
                            ' its description, which fill alv_valcombo and alv_desval.
                            If NTSCInt(RsParzLott.Rows(iCont).Item("ct_tipcamp")) = 7 Then
                                tipoNonC = NTSCStr(RsCaratt.Rows(0).Item("vt_result"))
                            Else
                                ValoreCar = NTSCStr(RsCaratt.Rows(0).Item("vt_valore"))
                                MerceNC = NTSCStr(RsCaratt.Rows(0).Item("vt_desval"))
                                tipoNonC = NTSCStr(RsCaratt.Rows(0).Item("vt_result"))
                            End If
                        End If
                        'Svuoto la tabella
                        RsCaratt.Clear()

                    End If

                    'Eseguo insert nella tabella delle caratteristiche di conformita'
                    strSQL = "INSERT INTO VALCOLL (codditt, alv_annocoll, alv_progrcoll, " &
                                                "alv_ncampo, alv_valdouble, " &
                                                "alv_valdata, alv_valtext, " &
                                                "alv_valcombo, " &
                                                "alv_tipcamp, alv_result, " &
                                                "alv_codtcon, " &
                                                "alv_desval, " &
                                                "alv_descamp, " &
                                                "alv_sottolotto) " &
                              "VALUES (" & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & ", " &
                                         NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno")) & ", " &
                                         lNumA & ", " &
                                         RsParzLott.Rows(iCont).Item("ct_ncampo").ToString & ", " &
                                         "0, " &
                                         "NULL, " &
                                         "NULL, " & CStrSQL(ValoreCar) & ", " &
                                         RsParzLott.Rows(iCont).Item("ct_tipcamp").ToString & ", " & CStrSQL(tipoNonC) & ", " &
                                         wCodtConf & ", " &
                                         CStrSQL(MerceNC) & ", " &
                                         CStrSQL(RsParzLott.Rows(iCont).Item("ct_descamp")) & ", " &
                                         "0)"
                    ' Writes one characteristic row with an empty numeric, date and text value,
                    ' ready for the results to be entered on sub-lot 0.
                    Call Execute(strSQL, DBTIPO.DBPRC, dbConn)
                Next
                'Svuoto la tabella
                RsParzLott.Clear()

                'Eseguo insert sulla tabella delle chiavi incrociate
                strSQL = "INSERT INTO KEYCOLL (codditt, cm_annocoll, cm_progrcoll, cm_tipork, cm_anno, " &
                                             "cm_serie, cm_numdoc, cm_riga, cm_rigaa, " &
                                             "cm_fase, cm_primario) " &
                              "VALUES (" & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & ", " &
                                          NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno")) & ", " &
                                          lNumA & ", " &
                                          CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString) & ", " &
                                          ds.Tables("TESTA").Rows(0).Item("et_anno").ToString & ", " &
                                          CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) & ", " &
                                          ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString & ", " &
                                          objFields.Item("ec_riga").ToString & ", " &
                                          "0, " & objFields.Item("ec_fase").ToString & ", " &
                                          "'S')"
                ' This link ties the inspection to the document row and marks it as primary. It is
                ' the row the update-mode check finds on the next save.
                Call Execute(strSQL, DBTIPO.DBPRC, dbConn)

ProxRiga:
            Next
            ' Reached only after the loop has gone through every flagged row without a plan lookup
            ' failure.
            SalvaDocumentoCOLLAUDI = True
            ' Leaving the Try with GoTo still runs the Finally block before reaching ExitProc.
            GoTo ExitProc

        Catch ex As Exception
            ' After an exception the function result is never assigned, so the caller receives
            ' False.
            Call CLN__STD.GestErr(ex, Me, "")
        Finally
            ' Runs on every path, including the early exits, so the work tables are always
            ' emptied.
            RsCaratt.Clear()
            RsParzLott.Clear()
        End Try
' Single exit point for the success, failure and quality-off paths.
ExitProc:
    End Function

#End Region


#End Region


#Region "Private"

#End Region


End Class
