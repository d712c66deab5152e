Imports System.Text
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLASS
Imports SytaVan.CLS__LOG
Imports System.Windows.Forms

Partial Public Class CLDTFSTTE
    Inherits CLD__BASE

    Public Overridable Function RiempiTTSTTFTE_GetImportiScadenAnticipi(ByVal strDitta As String, ByVal lIIttsttfte As Integer, _
                                                                        ByVal nBancaDa As Integer, ByVal nBancaA As Integer, _
                                                                        ByVal strDataDa As String, ByVal strDataA As String, _
                                                                        ByVal nGGragg As Integer, ByVal dPercinso As Decimal, _
                                                                        ByVal bRatingNull As Boolean, ByVal bRating1 As Boolean, _
                                                                        ByVal bRating2 As Boolean, ByVal bRating3 As Boolean, _
                                                                        ByVal bRating4 As Boolean, ByVal strIntegr As String, _
                                                                        ByVal nCodvalu As Integer, ByVal bPerDrillDown As Boolean, _
                                                                        ByRef dttDrilld As DataTable, ByVal strTiposaldo As String, ByRef strError As String, _
                                                                        ByRef arPeriodi As ArrayList) As Boolean
        Dim strQuery As String = ""
        Dim dtDSCADEN As New DataTable
        Dim dateScad As Date = NTSCDate(strDataDa)
        Dim nPerio As Integer = 1
        Dim strLimit As String = ""
        Dim nIndex As Integer = 0
        Dim strSign As String = ""
        Dim dsTABBANC As New DataSet
        Dim nContoBancaOstinazione As Integer = 0
        Dim dtPERIODI As New DataTable
        Dim nAbi As Integer = 0
        Dim nCab As Integer = 0
        Dim dtrDSCADEN() As DataRow
        Dim dtrTABBANC() As DataRow
        Dim strErrMess As String
        Dim n As Integer

        Try
            Dim oParam As New ArrayList(New Object() {strDitta, lIIttsttfte, nBancaDa, nBancaA, strDataDa, strDataA, _
                                                      nGGragg, dPercinso, bRatingNull, bRating1, bRating2, bRating3, _
                                                      bRating4, strIntegr, nCodvalu, bPerDrillDown, dttDrilld, _
                                                      strTiposaldo, strError, arPeriodi})
            Dim oOut As Object = Nothing
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oParam, oOut) Then
                dttDrilld = CType(oParam(16), DataTable)
                strError = NTSCStr(oParam(18))
                arPeriodi = CType(oParam(19), ArrayList)
                Return CBool(oOut)
            End If

            ' ' ' Importi scadenze (anticipi)
            If LeggiTabellaSemplice(strDitta, "TABBANC", dsTABBANC) = False Then
                Return False
            End If

            nIndex = 0

            Do
                dateScad = NTSCDate(strDataDa)

                If nIndex = 0 Then
                    strLimit = QueryDate(arPeriodi, "sc_datreg", dateScad, "", nGGragg, False)
                    strSign = " - "
                Else
                    strLimit = QueryDate(arPeriodi, "sc_datsca", dateScad, "", nGGragg, False)
                    strSign = " + "
                End If

                strQuery = "SELECT " & IIf(bPerDrillDown = False, "SUM", "").ToString & _
                        "(" & IIf(nCodvalu = -1, "sc_importo", "sc_impval").ToString & _
                        " * -1) as xx_importo, " & _
                        " tb_codbanc, " & strLimit & " AS xx_scad "

                If bPerDrillDown = True Then
                    strQuery &= _
                        ", sc_conto as xx_conto, an_descr1 as xx_desconto, sc_datreg as xx_datregcg," & _
                        " sc_numreg as xx_numregcg, 'S' as xx_tipo, 0 as xx_causale, " & _
                        CStrSQL(IIf(nIndex = 0, oApp.Tr(Me, 129635049684160156, "Presentaz. distinta"), oApp.Tr(Me, 129635049698320312, "Maturazione effetto")).ToString) & _
                        " as xx_descr, isnull(sc_dtprevip, sc_datsca) as xx_datscad "
                End If

                strQuery &= " FROM scaden INNER JOIN anagra ON scaden.codditt = anagra.codditt AND scaden.sc_conto = anagra.an_conto " & _
                        " INNER JOIN tabbanc ON anagra.codditt = tabbanc.codditt AND anagra.an_conto = tabbanc.tb_conbanc " & _
                        " WHERE scaden.codditt = " & CStrSQL(strDitta) & " AND " & _
                        "(sc_flsaldato = 'N' OR (sc_flsaldato = 'S' AND sc_dtsaldato >= " & CDataSQL(strDataDa) & ")) AND " & _
                        "sc_datreg <> '' AND an_tipo = 'S' AND sc_codbanc BETWEEN " & nBancaDa.ToString & " AND " & nBancaA.ToString & " AND " & _
                        IIf(nCodvalu = -1, "sc_importo", "sc_impval").ToString & " <> 0 AND tb_abi <> 0 AND tb_cab <> 0 AND tb_conbanc <> 0 AND (tb_tiprap = 'E' OR tb_tiprap = 'D')"

                strQuery &= " AND sc_darave = 'A' "

                If nCodvalu <> -1 Then
                    strQuery &= " AND sc_codvalu = " & nCodvalu.ToString
                End If

                If strIntegr <> "E" Then
                    strQuery &= " AND sc_integr = " & CStrSQL(strIntegr)
                End If

                If bPerDrillDown = False Then
                    strQuery &= " GROUP BY tb_codbanc, " & strLimit
                Else
                    strQuery &= " AND " & IIf(nIndex = 0, "sc_datreg", "sc_datsca").ToString & _
                            " <= " & CDataSQL(strDataA)
                End If

                strQuery &= " ORDER BY " & strLimit

                ' qui leggo eventuali scadenze (anticipi)
                dtDSCADEN = OpenRecordset(strQuery)

                If bPerDrillDown = True Then
                    ' aggiorno i nomi di colonna per adattarli alla tabella della lista cass. per il drill down
                    dtDSCADEN.Columns("xx_scad").ColumnName = "xx_datreg"

                    For Each dtr As DataRow In dtDSCADEN.Rows
                        If strSign = " - " Then
                            dtr("xx_importo") = NTSCDec(dtr("xx_importo")) * (-1)
                        End If
                        dttDrilld.ImportRow(dtr)
                    Next

                    dtDSCADEN.Clear()
                Else

                    nPerio = 1

                    ' aggiorno la tabella (FORSE NON E' IL MIGLIORE)
                    dtrDSCADEN = dtDSCADEN.Select("", "xx_scad ASC")

                    For Each dtr As DataRow In dtrDSCADEN
                        Do While NTSCDate(dtr("xx_scad")) > dateScad
                            dateScad = NTSCDate(arPeriodi.Item(nPerio))
                            nPerio += 1
                        Loop

                        Dim sbQUP As New StringBuilder
                        For n = nPerio To 12
                            sbQUP.Append(" tt_imp" & n.ToString & " = tt_imp" & n.ToString & strSign & CDblSQL(NTSCDec(dtr("xx_importo"))) & ", ")
                        Next
                        If sbQUP.Length > 0 Then
                            sbQUP.Remove(sbQUP.Length - 2, 2)
                            strQuery = "UPDATE ttsttfte SET "
                            strQuery &= sbQUP.ToString
                            strQuery &= " WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIIttsttfte & _
                                    " AND tt_codbanc = " & dtr("tb_codbanc").ToString & _
                                    " AND tt_tiposaldo = 'A'"

                            Execute(strQuery)
                        End If
                    Next

                    ' Aggiunta Storno su banca riba per le scandenze (anticipi)
                    If nIndex = 1 Then
                        dateScad = NTSCDate(strDataDa)
                        nPerio = 1

                        'leggi le scandenze successive a datada
                        dtrDSCADEN = dtDSCADEN.Select("xx_scad > " & CDataSQL(strDataDa), "xx_scad ASC")

                        For Each dtr As DataRow In dtrDSCADEN

                            Do While NTSCDate(dtr("xx_scad")) > dateScad
                                dateScad = NTSCDate(arPeriodi.Item(nPerio))
                                nPerio += 1
                            Loop

                            nContoBancaOstinazione = 0
                            nAbi = 0
                            nCab = 0

                            dtrTABBANC = dsTABBANC.Tables("TABBANC").Select("tb_codbanc = " & dtr("tb_codbanc").ToString)
                            nAbi = NTSCInt(dtrTABBANC(0)("tb_abi"))
                            nCab = NTSCInt(dtrTABBANC(0)("tb_cab"))

                            ' recupera il conto della banca per ostinazione dell'abi/cab trovato su tabbanc
                            dtrTABBANC = dsTABBANC.Tables("TABBANC").Select(" tb_abi = " & nAbi.ToString & " AND tb_cab = " & nCab.ToString & " AND tb_tiprap = 'B'", "tb_codbanc")
                            If dtrTABBANC.Length > 0 Then
                                nContoBancaOstinazione = NTSCInt(dtrTABBANC(0)("tb_codbanc"))
                            End If
                            If nContoBancaOstinazione = 0 Then
                                strError &= oApp.Tr(Me, 129721506828314625, "ATTENZIONE: non è stata trovata nessuna banca C/C con abi/cab'|" & nAbi.ToString & "/" & nCab.ToString & "|': non sarà possibile stornare da tale banca le scadenze degli anticipi su fatture giunte a maturazione") & vbCrLf
                                Exit For
                            End If

                            Dim sbQUPStorno As New StringBuilder
                            For n = nPerio To 12
                                sbQUPStorno.Append(" tt_imp" & n.ToString & " = tt_imp" & n.ToString & " - " & CDblSQL(NTSCDec(dtr("xx_importo"))) & ", ")
                            Next
                            If sbQUPStorno.Length > 0 Then
                                sbQUPStorno.Remove(sbQUPStorno.Length - 2, 2)
                                strQuery = "UPDATE ttsttfte SET "
                                strQuery &= sbQUPStorno.ToString
                                strQuery = strQuery & " WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIIttsttfte
                                strQuery &= " AND (tt_codbanc = " & nContoBancaOstinazione.ToString & " AND tt_tiposaldo = 'A')"

                                Execute(strQuery)
                            End If

                        Next
                    End If
                End If

                nIndex = nIndex + 1
            Loop While nIndex < 2

            Return True
        Catch ex As Exception
            strErrMess = GestError(ex, Me, strQuery, oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            dtDSCADEN.Clear()
            dtPERIODI.Clear()
            dsTABBANC.Clear()
        End Try

    End Function


    Public Overridable Function RiempiTTSTTFTE_GetImportiScadenPrevisti(ByVal strDitta As String, ByVal lIIttsttfte As Integer, _
                                                                      ByVal nBancaDa As Integer, ByVal nBancaA As Integer, _
                                                                      ByVal strDataDa As String, ByVal strDataA As String, _
                                                                      ByVal nGGragg As Integer, ByVal dPercinso As Decimal, _
                                                                      ByVal bRatingNull As Boolean, ByVal bRating1 As Boolean, _
                                                                      ByVal bRating2 As Boolean, ByVal bRating3 As Boolean, _
                                                                      ByVal bRating4 As Boolean, ByVal strIntegr As String, _
                                                                      ByVal nCodvalu As Integer, ByVal bUsaScadenec As Boolean, _
                                                                      ByVal bPerDrillDown As Boolean, ByRef dttDrilld As DataTable, _
                                                                      ByVal strTiposaldo As String, ByVal nAbi As Integer, ByVal nCab As Integer) As Boolean
        Try
            Return RiempiTTSTTFTE_GetImportiScadenPrevisti(strDitta, _
                                                           lIIttsttfte, _
                                                           nBancaDa, _
                                                           nBancaA, _
                                                           strDataDa, _
                                                           strDataA, _
                                                           nGGragg, _
                                                           dPercinso, _
                                                           bRatingNull, _
                                                           bRating1, _
                                                           bRating2, _
                                                           bRating3, _
                                                           bRating4, _
                                                           strIntegr, _
                                                           nCodvalu, _
                                                           bUsaScadenec, _
                                                           bPerDrillDown, _
                                                           dttDrilld, _
                                                           strTiposaldo, _
                                                           nAbi, _
                                                           nCab, _
                                                           "T", _
                                                           Nothing)
        Catch ex As Exception
            'Errore
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    Public Overridable Function RiempiTTSTTFTE_GetImportiScadenPrevisti(ByVal strDitta As String, ByVal lIIttsttfte As Integer, _
                                                                       ByVal nBancaDa As Integer, ByVal nBancaA As Integer, _
                                                                       ByVal strDataDa As String, ByVal strDataA As String, _
                                                                       ByVal nGGragg As Integer, ByVal dPercinso As Decimal, _
                                                                       ByVal bRatingNull As Boolean, ByVal bRating1 As Boolean, _
                                                                       ByVal bRating2 As Boolean, ByVal bRating3 As Boolean, _
                                                                       ByVal bRating4 As Boolean, ByVal strIntegr As String, _
                                                                       ByVal nCodvalu As Integer, ByVal bUsaScadenec As Boolean, _
                                                                       ByVal bPerDrillDown As Boolean, ByRef dttDrilld As DataTable, _
                                                                       ByVal strTiposaldo As String, ByVal nAbi As Integer, ByVal nCab As Integer, ByVal strTipoScad As String) As Boolean
        Try
            Dim oOut As Object = Nothing
            Dim oParam As New ArrayList(New Object() {strDitta, lIIttsttfte, nBancaDa, nBancaA, strDataDa, strDataA, _
                                                      nGGragg, dPercinso, bRatingNull, bRating1, bRating2, bRating3, _
                                                      bRating4, strIntegr, nCodvalu, bUsaScadenec, bPerDrillDown, _
                                                      dttDrilld, strTiposaldo, nAbi, nCab, strTipoScad})
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oParam, oOut) Then
                dttDrilld = CType(oParam(17), DataTable)
                Return CBool(oOut)
            End If

            Return RiempiTTSTTFTE_GetImportiScadenPrevisti(strDitta, _
                                                           lIIttsttfte, _
                                                           nBancaDa, _
                                                           nBancaA, _
                                                           strDataDa, _
                                                           strDataA, _
                                                           nGGragg, _
                                                           dPercinso, _
                                                           bRatingNull, _
                                                           bRating1, _
                                                           bRating2, _
                                                           bRating3, _
                                                           bRating4, _
                                                           strIntegr, _
                                                           nCodvalu, _
                                                           bUsaScadenec, _
                                                           bPerDrillDown, _
                                                           dttDrilld, _
                                                           strTiposaldo, _
                                                           nAbi, _
                                                           nCab, _
                                                           strTipoScad, _
                                                           Nothing)
        Catch ex As Exception
            'Errore
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

End Class
