' Data-access methods for the CLDVEBOLL class that build SQL text from a company code and document
' keys (type, year, series, number, row), run it through OpenRecordset or Execute, and return the
' result either directly or through a ByRef DataTable. Most query methods set their result to True
' once the query has run. On an exception they pass it to GestErr and leave the Boolean result at
' its default of False, so callers should test the return value before reading dttOut. Several
' methods choose between movprb and movmag from the document type. DocStornaImportExport is the
' only method that opens its own connection and transaction, runs every reversal and rebuild step
' inside it, and releases both in its Finally block.
Imports System.Data
Imports System.Xml.Serialization
Imports System.Math
Imports System.Security.Cryptography

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU
    ''' <summary>
    ''' Returns tb_codcove from the first tabcove row of the company, and the query has no ORDER BY
    ''' to decide which row that is. If the company has no rows, Rows(0) throws, GestErr receives
    ''' the exception, and the Integer result stays 0.
    ''' </summary>
    Public Overridable Function GetFirstTabcove(ByVal strDitta As String) As Integer
        Dim Appo As String = ""
        Dim rstAppo As New DataTable
        Try
            Appo = "SELECT TOP 1 * FROM tabcove WHERE codditt = " & CStrSQL(strDitta)
            rstAppo = OpenRecordset(Appo)
            GetFirstTabcove = NTSCInt(rstAppo.Rows(0)("tb_codcove"))
            rstAppo.Clear()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' Loads every nnchiam row for the company and call code into dttOut. If the query throws,
    ''' dttOut keeps whatever the caller passed in and the result is False.
    ''' </summary>
    Public Overridable Function GetNnchiam(ByVal strDitta As String, ByVal nCodchia As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT * FROM nnchiam WHERE codditt = " & CStrSQL(strDitta) & " AND op_codchia = " & nCodchia
            dttOut = OpenRecordset(strSQL)
            GetNnchiam = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' Computes a net unit price as line value divided by quantity, times mm_perqta, then rounds it
    ''' with ArrDbl to the decimal count from TrovaNdecSuPrzUn. For example, mm_valore 120 and
    ''' mm_quant 8 give 15; with mm_perqta 10 the result is 150.
    ''' </summary>
    Public Overridable Function GetPrezzoNetto(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lRiga As Integer) As Decimal
        Dim strSQL As String = ""
        Dim rstTmp As New DataTable
        Dim impPrezzo As Decimal = 0
        Try
            ' Document types "W" and ")" are read from movprb, and every other type from movmag.
            strSQL = "SELECT mm_quant, mm_valore, mm_perqta FROM " & IIf(strTipoDoc = "W" Or strTipoDoc = ")", "movprb", "movmag").ToString()
            strSQL = strSQL & " WHERE codditt = " & CStrSQL(strDitta)
            strSQL = strSQL & " AND mm_tipork = " & CStrSQL(strTipoDoc)
            strSQL = strSQL & " AND mm_anno = " & nAnno
            strSQL = strSQL & " AND mm_serie = " & CStrSQL(strSerie)
            strSQL = strSQL & " AND mm_numdoc = " & lNumdoc.ToString()
            strSQL = strSQL & " AND mm_riga = " & lRiga.ToString()

            rstTmp = OpenRecordset(strSQL)
            ' A missing row leaves impPrezzo at 0, so callers cannot tell "no row" apart from a
            ' zero price.
            If rstTmp.Rows.Count > 0 Then
                ' A zero quantity skips the division, which would otherwise raise a divide-by-zero
                ' error, and returns 0.
                If NTSCDec(rstTmp.Rows(0)("mm_quant")) <> 0 Then
                    impPrezzo = ArrDbl((NTSCDec(rstTmp.Rows(0)("mm_valore")) / NTSCDec(rstTmp.Rows(0)("mm_quant"))) * NTSCDec(rstTmp.Rows(0)("mm_perqta")), TrovaNdecSuPrzUn())
                End If
            End If
            rstTmp.Clear()
            GetPrezzoNetto = impPrezzo
        Catch ex As Exception
            ' After an exception the Decimal result is never assigned, so the caller receives 0.
            GestErr(ex, Me, "")
            rstTmp.Clear()
        End Try
    End Function
    ''' <summary>
    ''' Returns the non-zero stock of a warehouse. Articles with ar_codtagl = 0 come from lotcpro,
    ''' and articles with ar_codtagl &lt;&gt; 0 come from lotcprotc, each lotcprotc row carrying 24
    ''' per-size quantities. The two sets are merged with UNION ALL into one table in dttOut.
    ''' </summary>
    Public Overridable Function ScaricaMagazGetEsist(ByVal strDitta As String, ByVal nMagazScar As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim strLpEsist As String = ""
        Dim strApEsist As String = ""
        Dim strApEsistAll As String = ""
        Dim strApEsistNZ As String = ""
        Dim strApEsistAs As String = ""
        Try
            Dim i As Integer
            ' Builds four SQL fragments over the columns numbered 01 to 24: a non-zero test joined
            ' by OR, a sum joined by +, a plain column list, and 24 zero placeholders aliased
            ' lp_esist01..24.
            For i = 1 To 24
                Dim strNum As String = i.ToString("00")
                strApEsistNZ = strApEsistNZ & "apt_esist" & strNum & " <> 0 OR "
                strApEsist = strApEsist & "apt_esist" & strNum & " + "
                strApEsistAll = strApEsistAll & "apt_esist" & strNum & " , "
                strApEsistAs = strApEsistAs & "0 AS lp_esist" & strNum & " , "
            Next i
            ' Remove(Length - 3) drops the trailing separator. For " + " and " , " that is the
            ' whole separator. For " OR " it leaves one trailing space, for example "(apt_esist01
            ' <> 0 OR ... apt_esist24 <> 0 )".
            strApEsistNZ = "(" & strApEsistNZ.Remove(strApEsistNZ.Length - 3) & ")"
            strApEsist = strApEsist.Remove(strApEsist.Length - 3)
            strApEsistAll = strApEsistAll.Remove(strApEsistAll.Length - 3)
            strApEsistAs = strApEsistAs.Remove(strApEsistAs.Length - 3)
            ' The lotcpro branch adds 24 zero columns so that its column count and order match the
            ' lotcprotc branch, which UNION ALL requires.
            strSQL = "SELECT lp_codart, lp_magaz, lp_commeca, lp_lotto, lp_fase, lp_ubicaz, lp_esist, ar_codtagl, " & strApEsistAs
            strSQL = strSQL & " FROM lotcpro "
            strSQL = strSQL & "  INNER JOIN artico ON lotcpro.codditt = artico.codditt AND lotcpro.lp_codart = artico.ar_codart"
            strSQL = strSQL & " WHERE lotcpro.codditt = " & CStrSQL(strDitta) & ""
            strSQL = strSQL & "   AND ar_codtagl = 0 "
            strSQL = strSQL & "   AND lp_esist <> 0 "
            strSQL = strSQL & "   AND lp_magaz = " & nMagazScar.ToString() & ""
            strSQL = strSQL & " UNION ALL "
            ' In this branch the 24 size columns are summed into the position of lp_esist, so both
            ' branches expose a total quantity in the same column.
            strSQL = strSQL & "SELECT apt_codart, apt_magaz, apt_commeca, apt_lotto, apt_fase, apt_ubicaz, " & strApEsist & " AS apt_esist, ar_codtagl, " & strApEsistAll
            strSQL = strSQL & " FROM lotcprotc "
            strSQL = strSQL & "  INNER JOIN artico ON lotcprotc.codditt = artico.codditt AND lotcprotc.apt_codart = artico.ar_codart"
            strSQL = strSQL & " WHERE lotcprotc.codditt = " & CStrSQL(strDitta) & ""
            strSQL = strSQL & "   AND ar_codtagl <> 0"
            ' A lotcprotc row is kept when any single size column is non-zero, even if the columns
            ' add up to zero.
            strSQL = strSQL & "   AND " & strApEsistNZ
            strSQL = strSQL & "   AND apt_magaz = " & nMagazScar.ToString() & ""
            ' A UNION takes its column names from the first SELECT, so the ORDER BY must use the
            ' lp_ names for both branches.
            strSQL = strSQL & " ORDER BY lp_codart, lp_fase, lp_lotto, lp_commeca, lp_ubicaz "
            dttOut = OpenRecordset(strSQL)
            ScaricaMagazGetEsist = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' Finds the movmag rows whose mm_np link fields point back to the given document row, and
    ''' joins testmag on the full document key to add the document date tm_datdoc.
    ''' </summary>
    Public Overridable Function GetDettaglioEvasioneNota(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lRiga As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            ' For type "W" the quantity column is mm_npqtadis, and otherwise it is mm_inarqtadis.
            ' Both are aliased mm_npqtadis so that callers read a single column name.
            strSQL = "SELECT mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_quant, mm_prriga, " & IIf(strTipork = "W", "mm_npqtadis", "mm_inarqtadis").ToString() & " AS mm_npqtadis, tm_datdoc "
            strSQL = strSQL & " FROM movmag "
            strSQL = strSQL & " INNER JOIN testmag ON movmag.codditt = testmag.codditt"
            strSQL = strSQL & " AND movmag.mm_tipork = testmag.tm_tipork"
            strSQL = strSQL & " AND movmag.mm_anno = testmag.tm_anno "
            strSQL = strSQL & " AND movmag.mm_serie = testmag.tm_serie"
            strSQL = strSQL & " AND movmag.mm_numdoc = testmag.tm_numdoc "
            strSQL = strSQL & " WHERE movmag.codditt = " & CStrSQL(strDitta) & ""
            strSQL = strSQL & " AND mm_nptipo = " & CStrSQL(strTipork) & ""
            strSQL = strSQL & " AND mm_npanno = " & nAnno & ""
            strSQL = strSQL & " AND mm_npserie = " & CStrSQL(strSerie) & ""
            strSQL = strSQL & " AND mm_npnum = " & lNumdoc & ""
            strSQL = strSQL & " AND mm_npriga = " & lRiga & ""
            dttOut = OpenRecordset(strSQL)
            GetDettaglioEvasioneNota = True
        Catch ex As Exception
            GestErr(ex, Me, "")
            GetDettaglioEvasioneNota = False
        End Try
    End Function
    Public Overridable Function CancellaTabellePickingRicevimento(ByVal strDitta As String, ByVal lIdPIck As Integer) As Boolean
        Dim strSQL As String = ""
        Try
            CancellaTabellePickingRicevimento = True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' Returns every testpic column for the given picking id in dttOut, leaving the caller to
    ''' interpret the rows.
    ''' </summary>
    Public Overridable Function PickingConPiuNote(ByVal strDitta As String, ByVal lIdPick As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT testpic.* FROM testpic" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & " AND tp_idpick = " & lIdPick

            dttOut = OpenRecordset(strSQL)
            PickingConPiuNote = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    Public Overridable Function StatoPickingRicevimento(ByVal strDitta As String, ByVal lIdPick As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            ' Loads tb_chiuso of the tabpick row whose code equals the picking id. A missing
            ' picking gives an empty table, not an error.
            strSQL = "SELECT tb_chiuso FROM tabpick WHERE codditt = " & CStrSQL(strDitta) & " AND tb_codpick = " & lIdPick
            dttOut = OpenRecordset(strSQL)
            StatoPickingRicevimento = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    Public Overridable Function CheckNotaPrelVistatoDB(ByVal strDitta As String, ByVal strTipork As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim strTipo As String = "W"
        Try
            ' Maps the incoming type to the type searched in testprb. "M", "L" and "T" become ")",
            ' and any other value keeps "W". For example, "T" becomes ")" and "B" becomes "W".
            If Not (strTipork <> "M" AndAlso strTipork <> "L") OrElse strTipork = "T" Then strTipo = ")"
            ' Joins testprb to tabpick through tm_idpick, so a document with no matching picking
            ' returns no row.
            strSQL = "SELECT tb_chiuso FROM tabpick " & _
                      " INNER JOIN testprb ON tm_idpick = tb_codpick AND testprb.codditt = tabpick.codditt " & _
                      " WHERE testprb.codditt = " & CStrSQL(strDitta) & " AND tm_tipork = " & CStrSQL(strTipo) & _
                      " AND tm_anno = " & lAnno & " AND tm_serie = " & CStrSQL(strSerie) & " AND tm_numdoc = " & lNum

            dttOut = OpenRecordset(strSQL)
            CheckNotaPrelVistatoDB = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    Public Overridable Function RicevimentoEtichetteGenerate(ByVal strDitta As String, ByVal dttIn As DataTable, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            ' Only the first row of dttIn is read, and its et_ key fields are matched against the
            ' mp_mx fields of mpallet. An empty dttIn makes Rows(0) throw and the method returns
            ' False.
            strSQL = "SELECT mpallet.* FROM mpallet " & _
                     " WHERE codditt = " & CStrSQL(strDitta) & " AND mp_mxtipork = " & CStrSQL(dttIn.Rows(0)("et_tipork")) & " AND mp_mxanno = " & NTSCInt(dttIn.Rows(0)("et_anno")) & _
                     " AND mp_mxserie = " & CStrSQL(dttIn.Rows(0)("et_serie")) & " AND mp_mxnumdoc = " & NTSCInt(dttIn.Rows(0)("et_numdoc"))
            dttOut = OpenRecordset(strSQL)
            RicevimentoEtichetteGenerate = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    Public Overridable Function CancellaEtichetteUdC(ByVal dttEt As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            'cancello prima i figli
            strSQL = "DELETE tpallet FROM tpallet " & _
                     " INNER JOIN mpallet ON tp_idpall = mp_idpall AND mpallet.codditt = tpallet.codditt" & _
                     " WHERE mpallet.codditt = " & CStrSQL(dttEt.Rows(0)("codditt")) & _
                         " AND mp_mxtipork = " & CStrSQL(dttEt.Rows(0)("et_tipork")) & _
                         " AND mp_mxanno = " & NTSCInt(dttEt.Rows(0)("et_anno")) & _
                         " AND mp_mxserie = " & CStrSQL(dttEt.Rows(0)("et_serie")) & _
                         " AND mp_mxnumdoc = " & NTSCInt(dttEt.Rows(0)("et_numdoc"))
            ' The tpallet delete finds its rows through the join to mpallet, so it must run while
            ' the mpallet rows still exist. If the order were reversed, the join would find
            ' nothing and the tpallet rows would remain. The company code comes from the codditt
            ' column of the first dttEt row, not from a parameter.
            Execute(strSQL)
            strSQL = "DELETE FROM mpallet " & _
                     " WHERE codditt = " & CStrSQL(dttEt.Rows(0)("codditt")) & _
                         " AND mp_mxtipork = " & CStrSQL(dttEt.Rows(0)("et_tipork")) & _
                         " AND mp_mxanno = " & NTSCInt(dttEt.Rows(0)("et_anno")) & _
                         " AND mp_mxserie = " & CStrSQL(dttEt.Rows(0)("et_serie")) & _
                         " AND mp_mxnumdoc = " & NTSCInt(dttEt.Rows(0)("et_numdoc"))
            Execute(strSQL)
            CancellaEtichetteUdC = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' Verifica se per il documento esistono righe di analisi (priana2) registrate in contabilità
    ''' </summary>
    ''' <param name="strDitta">Codice Ditta</param>
    ''' <param name="strTipork">Tipo di documento</param>
    ''' <param name="nAnno">Anno documento</param>
    ''' <param name="strSerie">Serie documento</param>
    ''' <param name="lNumdoc">Numero documento</param>
    Public Overridable Function TestCa2InCG(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Boolean
        Dim strSQL As String = ""
        Dim rs As New DataTable
        Try
            ' pa2_numreg <> 0 restricts the search to analysis rows that carry a registration
            ' number. TOP 1 is enough because only existence is tested.
            strSQL = "SELECT top 1 pa2_progr FROM priana2 WHERE " & _
                     " codditt = " & CStrSQL(strDitta) & _
                     " AND pa2_numreg <> 0 " & _
                     " AND pa2_mmtipork = " & CStrSQL(strTipork) & _
                     " AND pa2_mmanno = " & nAnno.ToString() & _
                     " AND pa2_mmserie = " & CStrSQL(strSerie) & _
                     " AND pa2_mmnumdoc = " & lNumdoc.ToString()
            rs = OpenRecordset(strSQL)
            If rs.Rows.Count > 0 Then
                TestCa2InCG = True
            Else
                TestCa2InCG = False
            End If
        Catch ex As Exception
            ' After an exception the result stays False, which is the same answer as "no
            ' registered rows".
            GestErr(ex, Me, "")
        Finally
            ' rs starts as a new DataTable, so the Finally block has an object to clear even when
            ' OpenRecordset throws.
            rs.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Returns the upper-cased tb_ttipcena of the cost centre, reached through its tabtcdc type.
    ''' "*" is returned when no row matches or an error occurs.
    ''' </summary>
    Public Overridable Function GetTipcenaCa2(ByVal strDitta As String, ByVal nCodcena As Integer) As String
        Dim strSQL As String = ""
        Dim rs As New DataTable
        Try
            GetTipcenaCa2 = "*"
            strSQL = "SELECT tb_ttipcena FROM tabcena" & _
                     " INNER JOIN tabtcdc ON tabcena.tb_codtcdc = tabtcdc.tb_codtcdc " & _
                     " WHERE tabcena.codditt = " & CStrSQL(strDitta) & " AND tb_codcena = " & nCodcena
            rs = OpenRecordset(strSQL)
            If rs.Rows.Count > 0 Then
                ' Returning from inside the Try block still runs the Finally block, which clears
                ' rs.
                Return NTSCStr(rs.Rows(0)("tb_ttipcena")).ToUpper()
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            rs.Clear()
        End Try
        ' This line is reached only when no row was found or an exception was handled, and it
        ' restates the "*" default.
        GetTipcenaCa2 = "*"
    End Function

    ''' <summary>
    ''' Verifica se esistono rk in tabtcon
    ''' </summary>
    ''' <param name="strDitta">Codice Ditta</param>
    Public Overridable Function CheckRkinTabtcon(ByVal strDitta As String) As Boolean
        Dim strSQL As String = ""
        Dim rs As New DataTable
        Try
            ' Only the presence of at least one row is checked, so the ORDER BY does not change
            ' the result.
            strSQL = "SELECT TOP 1 * FROM tabtcon WHERE codditt = " & CStrSQL(strDitta) & " ORDER BY tb_codtcon"
            rs = OpenRecordset(strSQL)
            If rs.Rows.Count > 0 Then
                CheckRkinTabtcon = True
            Else
                CheckRkinTabtcon = False
            End If
        Catch ex As Exception
            ' An exception leaves the result at False, which is the same as "no rows".
            GestErr(ex, Me, "")
        Finally
            rs.Clear()
        End Try
    End Function
    Public Overridable Function DataInizioEsercizio(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            ' Reaches the start date of the current financial year by joining tabanaz, whose
            ' tb_escomp names the year, to its tabesco row.
            strSQL = "SELECT tb_dtineser FROM tabesco " & _
                     "INNER JOIN tabanaz ON tabesco.codditt = tabanaz.codditt AND tabesco.tb_codesco = tabanaz.tb_escomp " & _
                     "WHERE tabanaz.codditt = " & CStrSQL(strDitta)
            dttOut = OpenRecordset(strSQL)
            DataInizioEsercizio = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    Public Overridable Function CheckPM(ByVal strDitta As String, ByVal strtipoRk As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumDoc As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try

            ' Counts the document lines with a non-zero mm_pmtaskid, and dttOut holds one row with
            ' the column Records. Here only "W" selects movprb, while GetPrezzoNetto also sends
            ' ")" there.
            strSQL = "SELECT Count(*) As Records FROM " & NTSCStr(IIf(strtipoRk = "W", "movprb", "movmag")) & " WHERE codditt = " & CStrSQL(strDitta) & " AND mm_tipork = " & CStrSQL(strtipoRk) & _
                " AND mm_anno = " & nAnno & " AND mm_serie = " & CStrSQL(strSerie) & " AND mm_numdoc = " & lNumDoc & " AND mm_pmtaskid <> 0"

            dttOut = OpenRecordset(strSQL)
            CheckPM = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' Storna nota di scarico export
    ''' </summary>
    ''' <param name="strDitta">Ditta su cui eseguire le operazioni</param>
    ''' <param name="bModTco">True modifica TC (STORNO progressivi TC e ART2 e creazione ordini di compenso)</param>
    ''' <param name="strInizioEsercizio">Data inizio esercizio del manutenzione nota</param>
    ''' <param name="strTipoRk">Tipo documento su cui eseguire l'aggiornamento</param>
    ''' <param name="strSerie">Serie documento.</param>
    ''' <param name="lNumDoc">Numero documento.</param>
    Public Overridable Function DocStornaImportExport(ByVal strDitta As String, _
                                                      ByVal bModTco As Boolean, _
                                                      ByVal strInizioEsercizio As String, _
                                                      ByVal strTipoRk As String, _
                                                      ByVal nAnno As Integer, _
                                                      ByVal strSerie As String, _
                                                      ByVal lNumDoc As Integer, _
                                                      ByRef strMsg As String) As Boolean
        ' ConTrans starts as Nothing so that the Catch and Finally blocks can tell whether a
        ' connection was ever opened.
        Dim ConTrans As Data.Common.DbConnection = Nothing
        Dim strSQL As String = ""
        Dim strMsgApp As String = ""
        Try
            ConTrans = ApriDB()
            ' Every following step receives ConTrans, so all updates belong to the one transaction
            ' opened here.
            ApriTrans(ConTrans)

            'STORNO
            If bModTco Then
                ' TC progressive and order reversals run only when bModTco is True. Each failure
                ' sets strMsg and returns False, after which the Finally block cancels the open
                ' transaction and closes the connection.
                If Not AggArtproTC(strDitta, strTipoRk, nAnno, strSerie, lNumDoc, 1, ConTrans) Then
                    strMsg = oApp.Tr(Me, 129381109519036898, "Si sono verificati degli errori nello storno progressivi TC (AggArtProTC)." & vbCrLf & "    Elaborazione non effettuata.")
                    Return False
                End If
                If Not AggMovOrdTC(strDitta, strTipoRk, nAnno, strSerie, lNumDoc, 1, ConTrans) Then
                    strMsg = oApp.Tr(Me, 129381110124017538, "Si sono verificati degli errori nello storno ordini TC (AggMovOrdTC)." & vbCrLf & "    Elaborazione non effettuata.")
                    Return False
                End If
                ' For type "T" the same reversals are repeated for documents of type "U" with the
                ' same year, series and number.
                If strTipoRk = "T" Then

                    If Not AggArtproTC(strDitta, "U", nAnno, strSerie, lNumDoc, 1, ConTrans) Then
                        strMsg = oApp.Tr(Me, 129381110452132038, "Si sono verificati degli errori nello storno progressivi TC U (AggArtProTC)." & vbCrLf & "    Elaborazione non effettuata.")
                        Return False
                    End If
                    If Not AggMovOrdTC(strDitta, "U", nAnno, strSerie, lNumDoc, 1, ConTrans) Then
                        strMsg = oApp.Tr(Me, 129381111076174568, "Si sono verificati degli errori nello storno ordini TC U (AggMovOrdTC)." & vbCrLf & "    Elaborazione non effettuata.")
                        Return False
                    End If
                End If
            End If

            'Ricostruzione movord
            strSQL = "bussp_aggmovord9" & " " & CStrSQL(strTipoRk) & ", " & nAnno & ", " & _
                                          CStrSQL(strSerie) & ", " & lNumDoc & ", 1, " & CStrSQL(strDitta)
            Execute(strSQL, , ConTrans)

            'RIcostruzione ArtPro
            strSQL = "bussp_aggartpro9" & " " & CStrSQL(strTipoRk) & ", " & nAnno & ", " & _
                                              CStrSQL(strSerie) & ", " & lNumDoc & ", 1, " & CDataSQL(strInizioEsercizio) & ", " & oApp.NDecPrzUn & ", " & CStrSQL(strDitta)
            Execute(strSQL, , ConTrans)

            'RIcostruzione movord e artpro x ordini "U"
            If strTipoRk = "T" Then
                'Ricostruzione movord
                strSQL = "bussp_aggmovord9" & " " & "'U'" & ", " & nAnno & ", " & _
                                              CStrSQL(strSerie) & ", " & lNumDoc & ", 1, " & CStrSQL(strDitta)
                Execute(strSQL, , ConTrans)

                'RIcostruzione ArtPro
                strSQL = "bussp_aggartpro9" & " " & "'U'" & ", " & nAnno & ", " & _
                                                  CStrSQL(strSerie) & ", " & lNumDoc & ", 1, " & CDataSQL(strInizioEsercizio) & ", " & oApp.NDecPrzUn & ", " & CStrSQL(strDitta)
                Execute(strSQL, , ConTrans)
            End If

            ' The transaction is closed before the connection. After this the Finally block finds
            ' no open transaction and a closed connection, and skips both cleanup steps.
            ChiudiTrans()
            ConTrans.Close()
            Return True
        Catch ex As Exception
            ' On an exception strMsg is not set, and the result stays False.
            If IsInTrans Then AnnullaTrans()
            If ConTrans IsNot Nothing Then
                If ConTrans.State = ConnectionState.Open Then ConTrans.Close()
            End If
            GestErr(ex, Me, "")
        Finally
            ' The Finally block repeats the cleanup for the Return False paths, which do not pass
            ' through Catch. The IsInTrans and State checks keep it from acting twice after Catch.
            If IsInTrans Then AnnullaTrans()
            If ConTrans IsNot Nothing Then
                If ConTrans.State = ConnectionState.Open Then ConTrans.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns True when repers holds a RetailClieGenerico row whose re_valnum equals the account.
    ''' Duplicate rows give the same result, and an error gives False.
    ''' </summary>
    Public Overridable Function IsClientePrivato(ByVal strDitta As String, ByVal lConto As Integer) As Boolean
        Dim strSQL As String = ""
        Dim rs As New DataTable
        Try
            strSQL = "SELECT * FROM repers " & _
                     " WHERE re_tipo = 'RetailClieGenerico' AND re_valnum = " & lConto & " AND codditt = " & CStrSQL(strDitta)

            rs = OpenRecordset(strSQL)
            If rs.Rows.Count = 0 Then
                IsClientePrivato = False
            Else
                IsClientePrivato = True
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
End Class
