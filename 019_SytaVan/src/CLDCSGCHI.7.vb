' Keeps the analytic journal table priana in step with the consumption detail rows of the
' activities held in the dataset, for the single header row in NNCHIAM. The work happens only when
' bit 128 of the module flags is set. It runs in three passes. First it deletes priana rows that
' the database still links to this call but the dataset no longer references. Then it updates
' priana rows for detail rows that already carry a progressive, and finally it inserts new priana
' rows for detail rows with an account and a value but no progressive yet, writing the new
' progressive back into those rows.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class CLDCSGCHI
    Inherits CLD__BASE

    ''' <summary>
    ''' Reads ds tables NNCHIAM (row 0 only), ATTCONSC and ATTCONSCD, and writes to the database
    ''' through dbConn. Validation problems on new rows are appended to strErr and never stop the
    ''' run, so the result is True whenever no exception occurs.
    ''' </summary>
    Public Overridable Function AggiornaPriana(ByRef ds As DataSet, ByVal dbConn As DbConnection, ByVal lModuliDittaDitt As Integer, ByRef strErr As String) As Boolean

        Dim cSQL As String = ""
        Dim cFields As String = ""
        Dim dsParam As DataSet = Nothing
        Dim dsParam1 As DataSet = Nothing
        Dim nCodEsco As Integer
        Dim cCodCFam As String = ""
        Dim nCodCommeca As Integer

        Dim rowAttCo As DataRow

        Dim nCodCOpe As Integer = 0
        Dim nPaprogr As Integer
        ' rsCO is reused for each detail row: ValCodiceDb fills it with the analytic account row,
        ' and it is cleared after each row so no previous account's data leaks into the next one.
        Dim rsCO As New DataTable
        Dim rowCO As DataRow = Nothing
        Dim rsOrg As New DataTable

        Try
            ' The flag is tested bitwise, so 130 (128 + 2) proceeds while 127 returns True at once
            ' without touching the database.
            If (lModuliDittaDitt And 128) = 0 Then Return True


            ' The order of these columns must match, one to one, the positional VALUES list built
            ' by the INSERT further down; adding or moving a column here means changing that list
            ' the same way.
            cFields = "codditt, " & _
                        "pa_progr, " & _
                        "pa_escomp, " & _
                        "pa_conto, " & _
                        "pa_codcena, " & _
                        "pa_codcfam, " & _
                        "pa_commeca, " & _
                        "pa_subcommeca, " & _
                        "pa_unmis, " & _
                        "pa_quant, " & _
                        "pa_darave, " & _
                        "pa_importo, " & _
                        "pa_impval, " & _
                        "pa_impolist, " & _
                        "pa_importoda, " & _
                        "pa_impvalda, " & _
                        "pa_impolistda, " & _
                        "pa_controp, " & _
                        "pa_codvalu, " & _
                        "pa_cambio, " & _
                        "pa_origine, " & _
                        "pa_mmtipork, " & _
                        "pa_mmanno, " & _
                        "pa_mmserie, " & _
                        "pa_mmnumdoc, " & _
                        "pa_datdoc, " & _
                        "pa_numdoc, " & _
                        "pa_alfdoc, " & _
                        "pa_datreg, " & _
                        "pa_numreg, " & _
                        "pa_riga, " & _
                        "pa_note, " & _
                        "pa_codart, " & _
                        "pa_desart, " & _
                        "pa_codcope, " & _
                        "pa_codlavo, " & _
                        "pa_daore, " & _
                        "pa_aore, " & _
                        "pa_lotto, " & _
                        "pa_mastro, " & _
                        "pa_datini, " & _
                        "pa_datfin, " & _
                        "pa_integr, " & _
                        "pa_quantda, " & _
                        "pa_contocg, " & _
                        "pa_livrib, " & _
                        "pa_codcenaorig, " & _
                        "pa_contoorig, " & _
                        "pa_tipore, " & _
                        "pa_pmtaskid, " & _
                        "pa_pmsalcon, " & _
                        "pa_pmqtadis, " & _
                        "pa_pmvaldis"


            ' wNConto stays 0 when the lead has no row, and that 0 is then written as pa_controp
            ' on every updated and inserted row.
            Dim wNConto As Integer = 0

            ' The lead code goes through NTSCStr without quoting, so the SQL treats le_codlead as
            ' numeric, while codditt is quoted by CStrSQL.
            cSQL = "SELECT le_conto FROM leads WHERE codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString()) & _
                                                " AND le_codlead = " & CLN__STD.NTSCStr(ds.Tables("NNCHIAM").Rows(0).Item("op_codlead").ToString())
            dsParam = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, "LEADS", Nothing, dbConn)

            If dsParam.Tables("LEADS").Rows.Count > 0 Then
                wNConto = CLN__STD.NTSCInt(dsParam.Tables("LEADS").Rows(0)("LE_CONTO"))
            End If


            ' Builds a comma list of the progressives the dataset still references, e.g. rows with
            ' 12 and 15 give "12, 15, ", trimmed to "12, 15" by the Substring below.
            Dim wStr As String = ""
            For Each row As DataRow In ds.Tables("ATTCONSCD").Select("acd_paprogr <> 0")
                wStr = wStr & row!acd_paprogr.ToString & ", "
            Next
            If wStr.Length > 0 Then wStr = wStr.Substring(0, wStr.Length - 2)

            ' Finds the progressives linked to this call in the database through the join on
            ' activity code. Excluding the dataset's own list leaves only those whose detail rows
            ' were removed from the dataset since it was loaded.
            cSQL = "SELECT acd_paprogr FROM attconscd " & _
                    "INNER JOIN attconsc ON attconscd.codditt = attconsc.codditt AND attconscd.acd_codattc = attconsc.ac_codattc " & _
                                        "WHERE attconsc.codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString()) & _
                                          " AND attconsc.ac_codchia = " & CLN__STD.NTSCStr(ds.Tables("NNCHIAM").Rows(0).Item("op_codchia").ToString()) & _
                                          " AND acd_paprogr <> 0"
            ' With an empty list the NOT IN clause is left out, since "NOT IN ()" is not valid
            ' SQL, so every linked progressive of this call is selected for deletion.
            If wStr.Length > 0 Then cSQL = cSQL & " AND acd_paprogr NOT IN (" & wStr & ")"
            dsParam = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, "ATTCONSCD", Nothing, dbConn)
            For nI As Integer = 0 To dsParam.Tables("ATTCONSCD").Rows.Count - 1
                rowAttCo = dsParam.Tables("ATTCONSCD").Rows(nI)
                ' Each orphaned progressive has its priana row removed. This must run before the
                ' insert pass, which can hand out new progressives.
                cSQL = "DELETE FROM priana " & _
                        "WHERE codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString) & _
                        " AND pa_progr = " & CLN__STD.NTSCStr(rowAttCo!ACD_PAPROGR)
                Execute(cSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                rowAttCo = Nothing
            Next


            ' Second pass, over detail rows that already point at a priana row.
            For Each rowAttCo In ds.Tables("ATTCONSCD").Select("acd_paprogr <> 0")
                ' Select(...)(0) requires a matching ATTCONSC row for the detail's activity code;
                ' its date and unit fields feed the journal row.
                rowCO = ds.Tables("ATTCONSC").Select("ac_codattc = " & rowAttCo!acd_codattc.ToString)(0)

                ' Or evaluates both sides. A row whose account or value has been set to zero no
                ' longer qualifies for the journal and is handed to CancellaPriana instead of
                ' being updated.
                If CLN__STD.NTSCInt(rowAttCo!ACD_CONTOCA) = 0 Or
                     CLN__STD.NTSCDec(rowAttCo!ACD_VALORE) = 0 Then
                    CancellaPriana(ds, dbConn, rowAttCo)
                Else
                    rsCO.Clear()
                    ' The account code is looked up in ANAGCA, and rsCO.Rows(0) is read
                    ' afterwards, so the account must exist there.
                    ValCodiceDb(CLN__STD.NTSCInt(rowAttCo!ACD_CONTOCA).ToString(), _
                                                         ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString, "ANAGCA", "N", "", rsCO, "", "", "", dbConn)


                    Dim wFlci As String = CLN__STD.NTSCStr(rsCO.Rows(0).Item("ac_flci"))
                    ' A value of 4 enters this branch, so for 4 only the commessa check on the
                    ' header applies. When a required header value is missing, the existing
                    ' journal row goes to CancellaPriana and the row is skipped.
                    If wFlci = "2" Or wFlci = "4" Then       ' il conto gestisce la commessa
                        If CLN__STD.NTSCInt(ds.Tables("NNCHIAM").Rows(0).Item("op_commeca").ToString) = 0 Then
                            CancellaPriana(ds, dbConn, rowAttCo) : rsCO.Clear() : Continue For
                        End If
                    ElseIf wFlci = "3" Or wFlci = "4" Then 'il conto gestisce il centro di costo e la linea (o la linea/commessa se già sopra non è entrato)
                        If Trim(ds.Tables("NNCHIAM").Rows(0).Item("op_codcfam").ToString) = "" Then
                            CancellaPriana(ds, dbConn, rowAttCo) : rsCO.Clear() : Continue For
                        End If
                    End If
                    ' nCodEsco is reset for each row, so a date outside every fiscal year in
                    ' tabesco writes 0 rather than the previous row's year.
                    nCodEsco = 0
                    '*** ricerca dell'esercizio competente
                    cSQL = "SELECT tb_codesco FROM tabesco " & _
                            "WHERE codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString) & _
                            " AND tb_dtineser <= " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(rowCO!ac_dataesec)) & _
                            " AND tb_dtfieser >= " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(rowCO!ac_dataesec))
                    ' The fiscal year is the tabesco row whose start and end dates enclose the
                    ' activity's execution date ac_dataesec.
                    dsParam1 = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, "TABESCO", Nothing, dbConn)
                    If dsParam1.Tables("TABESCO").Rows.Count > 0 Then nCodEsco = CLN__STD.NTSCInt(dsParam1.Tables("TABESCO").Rows(0).Item("tb_codesco"))
                    ' Maps the account's ac_flci to the analytic dimensions written. 1 writes
                    ' neither, 2 writes only the header commessa, 3 writes only the header cfam,
                    ' and 4 writes both. A blank cfam is written as a single space, e.g. flci 3
                    ' with an empty op_codcfam gives pa_codcfam ' ' and pa_commeca 0.
                    Select Case CLN__STD.NTSCStr(rsCO.Rows(0).Item("ac_flci"))
                        Case "1"
                            nCodCommeca = 0 : cCodCFam = " "
                        Case "2"
                            nCodCommeca = CLN__STD.NTSCInt(ds.Tables("NNCHIAM").Rows(0).Item("op_commeca").ToString) : cCodCFam = " "
                        Case "3"
                            nCodCommeca = 0 : cCodCFam = CLN__STD.NTSCStr(IIf(ds.Tables("NNCHIAM").Rows(0).Item("op_codcfam").ToString = "", " ", ds.Tables("NNCHIAM").Rows(0).Item("op_codcfam").ToString))
                        Case "4"
                            nCodCommeca = CLN__STD.NTSCInt(ds.Tables("NNCHIAM").Rows(0).Item("op_commeca").ToString) : cCodCFam = CLN__STD.NTSCStr(IIf(ds.Tables("NNCHIAM").Rows(0).Item("op_codcfam").ToString = "", " ", ds.Tables("NNCHIAM").Rows(0).Item("op_codcfam").ToString))
                    End Select

                    ' The operator code comes from organig by the activity's ac_opinc progressive;
                    ' 0 in ac_opinc, or no organig row, leaves pa_codcope at 0.
                    nCodCOpe = 0
                    If CLN__STD.NTSCInt(rowCO!ac_opinc) <> 0 Then
                        cSQL = "SELECT og_codcope FROM organig WHERE codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString) & " AND og_progr = " & rowCO!ac_opinc.ToString
                        rsOrg = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                        If rsOrg.Rows.Count > 0 Then nCodCOpe = CLN__STD.NTSCInt(rsOrg.Rows(0).Item("og_codcope"))
                        rsOrg.Clear()
                    End If

                    ' Rewrites the journal row from the current detail and header values. Quantity
                    ' and value fill both the plain and the "da" columns, the side is fixed to 'D'
                    ' and the origin to 'A', and the document and registration dates both take
                    ' ac_dataesec.
                    cSQL = "UPDATE priana SET " & _
                            "pa_escomp = " & nCodEsco & ", " & _
                            "pa_conto = " & CLN__STD.NTSCStr(rowAttCo!ACD_CONTOCA) & ", " & _
                            "pa_codcena = " & CLN__STD.NTSCInt(ds.Tables("NNCHIAM").Rows(0).Item("op_codcena").ToString) & ", " & _
                            "pa_codcfam = " & CLN__STD.CStrSQL(cCodCFam) & ", " & _
                            "pa_commeca = " & nCodCommeca & ", " & _
                            "pa_unmis = " & CLN__STD.CStrSQL(IIf(CLN__STD.NTSCStr(rowCO!ac_unmis) = "", " ", CLN__STD.NTSCStr(rowCO!ac_unmis))) & ", " & _
                            "pa_quant = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rowAttCo!ACD_QUANT)) & ", " & _
                            "pa_darave = 'D', " & _
                            "pa_importo = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rowAttCo!ACD_VALORE)) & ", " & _
                            "pa_importoda = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rowAttCo!ACD_VALORE)) & ", " & _
                            "pa_quantda = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rowAttCo!ACD_QUANT)) & ", " & _
                            "pa_controp = " & wNConto & ", " & _
                            "pa_origine = 'A', " & _
                            "pa_datdoc = " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(rowCO!ac_dataesec)) & ", " & _
                            "pa_datreg = " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(rowCO!ac_dataesec)) & ", " & _
                            "pa_codcope = " & CLN__STD.NTSCStr(nCodCOpe) & ", " & _
                            "pa_codlavo = " & CLN__STD.NTSCStr(rowAttCo!ACD_CODLAVO) & ", " & _
                                "pa_mastro = " & CLN__STD.NTSCStr(rsCO.Rows(0)!ac_codmaca) & _
                            " WHERE codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString()) & _
                            " AND pa_progr = " & CLN__STD.NTSCStr(rowAttCo!ACD_PAPROGR)
                    Execute(cSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                End If
                ' The row reference and rsCO are reset so the next iteration starts from empty
                ' state.
                rowAttCo = Nothing
                rsCO.Clear()
            Next


            ' inserimento dei conti che non sono ancora stati contabilizzati in prima nota di contabilità analitica, 
            '  e che comunque hanno il conto e il valore di contabilizzazione impostati
            For Each rowAttCo In ds.Tables("ATTCONSCD").Select("acd_contoca <> 0 AND acd_valore <> 0 AND acd_paprogr = 0")
                rowCO = ds.Tables("ATTCONSC").Select("ac_codattc = " & rowAttCo!acd_codattc.ToString)(0)

                rsCO.Clear()
                ValCodiceDb(CLN__STD.NTSCInt(rowAttCo!ACD_CONTOCA).ToString(), _
                                                     ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString, "ANAGCA", "N", "", rsCO, "", "", "", dbConn)
                ' Same dimension checks as the update pass, but a failure here has no journal row
                ' to cancel: it adds a warning to strErr and skips the row.
                Dim cFLCI As String = CLN__STD.NTSCStr(rsCO.Rows(0).Item("ac_flci"))
                If cFLCI = "2" Or cFLCI = "4" Then       ' il conto gestisce la commessa
                    If CLN__STD.NTSCInt(ds.Tables("NNCHIAM").Rows(0).Item("op_commeca").ToString) = 0 Then
                        ' The warning text goes through oApp.Tr with its numeric key. It names the
                        ' row number and the activity code, and whether the account is managed by
                        ' centre and commessa or by centre, line and commessa, chosen by whether
                        ' ac_flci is 2.
                        strErr = strErr & oApp.Tr(Me, 129665340508964844, "Attenzione: Il conto CA indicato nella riga |'" & _
                                CLN__STD.NTSCStr(rowAttCo!ACD_RIGA) & "'| dell'Attività eseguita n.|'" & _
                                CLN__STD.NTSCStr(rowAttCo!ACD_CODATTC) & _
                                "'| è gestito a |" & IIf(CLN__STD.NTSCStr(rsCO.Rows(0).Item("ac_flci")) = "2", oApp.Tr(Me, 129665341403681641, "'Centro e commessa'"), oApp.Tr(Me, 129665341539833984, "'Centro/linea/commessa'")).ToString & _
                                "|" & vbCrLf & _
                                "mentre in testata non è stata indicata una commessa valida." & vbCrLf & _
                                "Creazione registrazione Prima Nota di Contabilità Analitica relativa a tale riga non effettuata.") & vbCrLf & vbCrLf
                        rsCO.Clear()
                        Continue For
                    End If
                ElseIf cFLCI = "3" Or cFLCI = "4" Then 'il conto gestisce il centro di costo e la linea (o la linea/commessa se già sopra non è entrato)
                    If Trim(ds.Tables("NNCHIAM").Rows(0).Item("op_codcfam").ToString) = "" Then
                        ' Same pattern for the line check; the label chosen depends on whether
                        ' ac_flci is 3.
                        strErr = strErr & oApp.Tr(Me, 129665344831728516, "Attenzione: Il conto CA indicato nella riga |'" & _
                                CLN__STD.NTSCStr(rowAttCo!ACD_RIGA) & "'| dell'Attività eseguita n.|'" & _
                                CLN__STD.NTSCStr(rowAttCo!ACD_CODATTC) & _
                                "'| è gestito a |" & IIf(CLN__STD.NTSCStr(rsCO.Rows(0).Item("ac_flci")) = "3", oApp.Tr(Me, 129665344851806641, "'Centro e linea'"), oApp.Tr(Me, 129665344864521484, "'Centro/linea/commessa'")).ToString & _
                                "|" & vbCrLf & _
                                "mentre in testata non è stata indicata una linea/famiglia valida." & vbCrLf & _
                                "Creazione registrazione Prima Nota di Contabilità Analitica relativa a tale riga non effettuata.") & vbCrLf & vbCrLf
                        rsCO.Clear()
                        Continue For
                    End If
                End If

                ' The new progressive comes from LegNuma for series "PA" and is then passed
                ' through AggNuma; the value AggNuma returns is the one used for pa_progr and
                ' written back to the detail row.
                nPaprogr = LegNuma(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString(), "PA", " ", 0, True, dbConn)
                nPaprogr = AggNuma(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString(), "PA", " ", 0, nPaprogr, True, True, "", dbConn)
                nCodEsco = 0

                '*** ricerca dell'esercizio competente
                cSQL = "SELECT tb_codesco FROM tabesco " & _
                        "WHERE codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString) & _
                        " AND tb_dtineser <= " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(rowCO!ac_dataesec)) & _
                        " AND tb_dtfieser >= " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(rowCO!ac_dataesec))
                ' Fiscal year lookup as in the update pass, again by ac_dataesec.
                dsParam1 = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, "TABESCO", Nothing, dbConn)
                If dsParam1.Tables("TABESCO").Rows.Count > 0 Then nCodEsco = CLN__STD.NTSCInt(dsParam1.Tables("TABESCO").Rows(0).Item("tb_codesco"))
                ' Same ac_flci mapping as in the update pass; both must stay identical so an
                ' updated row and a newly inserted row carry the same dimensions.
                Select Case CLN__STD.NTSCStr(rsCO.Rows(0).Item("ac_flci"))
                    Case "1"
                        nCodCommeca = 0 : cCodCFam = " "
                    Case "2"
                        nCodCommeca = CLN__STD.NTSCInt(ds.Tables("NNCHIAM").Rows(0).Item("op_commeca").ToString) : cCodCFam = " "
                    Case "3"
                        nCodCommeca = 0 : cCodCFam = CLN__STD.NTSCStr(IIf(ds.Tables("NNCHIAM").Rows(0).Item("op_codcfam").ToString = "", " ", ds.Tables("NNCHIAM").Rows(0).Item("op_codcfam").ToString))
                    Case "4"
                        nCodCommeca = CLN__STD.NTSCInt(ds.Tables("NNCHIAM").Rows(0).Item("op_commeca").ToString) : cCodCFam = CLN__STD.NTSCStr(IIf(ds.Tables("NNCHIAM").Rows(0).Item("op_codcfam").ToString = "", " ", ds.Tables("NNCHIAM").Rows(0).Item("op_codcfam").ToString))
                End Select

                ' Operator lookup as in the update pass; rsOrg is cleared afterwards for reuse.
                nCodCOpe = 0
                If CLN__STD.NTSCInt(rowCO!ac_opinc) <> 0 Then
                    cSQL = "SELECT og_codcope FROM organig WHERE codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString) & " AND og_progr = " & rowCO!ac_opinc.ToString
                    rsOrg = OpenRecordset(cSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                    If rsOrg.Rows.Count > 0 Then nCodCOpe = CLN__STD.NTSCInt(rsOrg.Rows(0).Item("og_codcope"))
                    rsOrg.Clear()
                End If

                ' Values follow cFields by position. For example, the third is nCodEsco for
                ' pa_escomp and the eighth, ' ', is pa_subcommeca. The currency-value and list
                ' columns, currency code and exchange rate are 0, and pa_datini and pa_datfin both
                ' take ac_dataesec. The trailing block gives pa_integr 'N', pa_quantda the
                ' quantity, pa_tipore 'N' and pa_pmsalcon 'C'.
                cSQL = "INSERT INTO priana (" & cFields & ") VALUES (" & _
                            CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString) & ", " & _
                            nPaprogr & ", " & _
                            nCodEsco & ", " & _
                            CLN__STD.NTSCStr(rowAttCo!ACD_CONTOCA) & ", " & _
                            CLN__STD.NTSCInt(ds.Tables("NNCHIAM").Rows(0).Item("op_codcena").ToString) & ", " & _
                            CLN__STD.CStrSQL(cCodCFam) & ", " & _
                            nCodCommeca & ", " & _
                            "' ', " & _
                            CLN__STD.CStrSQL(IIf(CLN__STD.NTSCStr(rowCO!ac_unmis) = "", " ", CLN__STD.NTSCStr(rowCO!ac_unmis))) & ", " & _
                            CLN__STD.CDblSQL(CLN__STD.NTSCDec(rowAttCo!ACD_QUANT)) & ", " & _
                        "'D', " & _
                            CLN__STD.CDblSQL(CLN__STD.NTSCDec(rowAttCo!ACD_VALORE)) & ", 0, 0, " & _
                            CLN__STD.CDblSQL(CLN__STD.NTSCDec(rowAttCo!ACD_VALORE)) & ", 0, 0, " & _
                            wNConto & ", " & _
                            "0, 0, " & _
                            "'A', NULL, 0, NULL, 0, " & _
                            CLN__STD.CDataSQL(CLN__STD.NTSCStr(rowCO!ac_dataesec)) & ", 0, ' ', " & _
                            CLN__STD.CDataSQL(CLN__STD.NTSCStr(rowCO!ac_dataesec)) & ", " & _
                        "0, 0, NULL, ' ', NULL, " & CLN__STD.NTSCStr(nCodCOpe) & ", " & CLN__STD.NTSCStr(rowAttCo!ACD_CODLAVO) & ", 0, 0, 0, " & _
                        CLN__STD.NTSCStr(rsCO.Rows(0).Item("ac_codmaca")) & ", " & _
                        CLN__STD.CDataSQL(CLN__STD.NTSCStr(rowCO!ac_dataesec)) & ", " & _
                        CLN__STD.CDataSQL(CLN__STD.NTSCStr(rowCO!ac_dataesec)) & ", " & _
                        "'N', " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(rowAttCo!ACD_QUANT)) & ", 0, 0, 0, 0, 'N', 0, " & _
                            "'C', " & _
                            "0, 0)"
                Execute(cSQL, CLE__APP.DBTIPO.DBAZI, dbConn)
                ' Storing the progressive in the in-memory detail row means a later run of this
                ' method sees acd_paprogr <> 0 and updates this journal row instead of inserting
                ' another.
                rowAttCo!acd_paprogr = nPaprogr

                rowAttCo = Nothing
                rsCO.Clear()
            Next
            '************** fine del nuovo (e un po' brutto) metodo ciclico *****


        Catch ex As Exception
            ' Any failure is rethrown as NTSException, with cSQL passed along so the statement
            ' being built or run at the time is part of the error data.
            Throw New NTSException(CLN__STD.GestError(ex, Me, cSQL, oApp.InfoError, "", False))
        End Try

        ' True is also returned when warnings were collected in strErr, so callers must inspect
        ' strErr to learn about skipped rows.
        Return True

    End Function

End Class
