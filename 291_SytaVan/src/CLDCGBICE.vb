Imports System.Data.Common
Imports System.IO

''' <summary>
''' Data layer of the balance-sheet export (CLECGBICE, 048). The balances of the general ledger
''' (prinot) of a year and a date range are totalled per account into the work table tsaldi of one
''' instance (instid); each balance gets the marker of its statement item (sa_dessez, the text of
''' column A of the spreadsheet model; its first letter is the section: A assets, B liabilities,
''' C profit and loss, D memorandum accounts). The items are in vociric by statement (vr_codtric:
''' -1 the CEE statement, -2 the reclassified one, above 0 a reclassification type of tabtric);
''' an account points to the item of its debit balance and to that of its credit balance:
''' an_kpccee/an_kpccee2 (CEE), an_rifricd/an_rifrica (reclassified), and for a type through its
''' function account (an_funzion) in anatric (ant_kpcrd/ant_kpcra).
''' </summary>
Public Class CLDCGBICE
    Inherits CLD__BASE

    ''' <summary>
    ''' The records of the export: ANADITAU by company code (TABANAZ and ANADITAC as CLD__BASE reads them),
    ''' accounts (ANAGRA, and ANAGRAS for the general-ledger ones, an_tipo "S") with their
    ''' description an_descr1; the other tables as CLD__BASE reads them.
    ''' </summary>
    Public Overrides Function ValCodiceDb(ByVal strCodice As String, ByVal strDitta As String, ByVal strTabella As String, ByVal strTipo As String, Optional ByRef strDescr As String = "", Optional ByRef dttOut As DataTable = Nothing, Optional ByVal strPar1 As String = "", Optional ByVal strPar2 As String = "", Optional ByVal strPar3 As String = "", Optional ByVal dbConn As DbConnection = Nothing) As Boolean
        Select Case strTabella.ToUpper
            Case "ANADITAU"
                dttOut = OpenRecordsetPar("SELECT * FROM " & strTabella.ToLower & " WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strCodice)
                strDescr = ""
            Case "ANAGRA", "ANAGRAS"
                dttOut = OpenRecordsetPar("SELECT * FROM anagra WHERE codditt = @p0 AND an_conto = @p1" & _
                                          If(strTabella.ToUpper = "ANAGRAS", " AND an_tipo = 'S'", ""), CLE__APP.DBTIPO.DBAZI, strDitta, NTSCInt(strCodice))
                strDescr = If(dttOut.Rows.Count > 0, NTSCStr(dttOut.Rows(0)!an_descr1), "")
            Case Else
                Return MyBase.ValCodiceDb(strCodice, strDitta, strTabella, strTipo, strDescr, dttOut, strPar1, strPar2, strPar3, dbConn)
        End Select
        Return dttOut.Rows.Count > 0
    End Function

#Region " Saldi "

    ''' <summary>
    ''' Totals the entries of year nEscomp dated strDatIni to strDatFin (debit less credit) per
    ''' account into tsaldi (instance lInstId), with the item marker of statement nCodTric (for a
    ''' reclassification type AggiornaContofunzionamento sets it). Integrative entries (pn_integr
    ''' "S") count unless strPnInt is "N"; closing entries (pn_chiusecb "S") don't when
    ''' bNonConsRegChiu. With bConsEsPrec the balance-sheet accounts of the prior year nEscompOld
    ''' (strDatiniPrec to strDatfinPrec) are added too, that part kept in sa_mastro; its profit and
    ''' loss accounts give decUtilePerdita (profit positive). nImporto: the accounts totalled.
    ''' </summary>
    Public Overridable Function CreaSaldi(ByVal strDitta As String, ByVal nCodTric As Integer, ByVal lInstId As Integer, ByVal nEscomp As Integer, _
                                          ByVal strDatIni As String, ByVal strDatFin As String, ByVal strPnInt As String, ByVal bNonConsRegChiu As Boolean, _
                                          ByVal bConsEsPrec As Boolean, ByVal nEscompOld As Integer, ByVal strDatiniPrec As String, ByVal strDatfinPrec As String, _
                                          ByVal strCodpcon As String, ByRef decUtilePerdita As Decimal, ByRef nImporto As Integer) As Boolean
        Try
            decUtilePerdita = 0
            nImporto = 0
            Dim dttAtt As DataTable = SaldiPrinot(strDitta, nEscomp, strDatIni, strDatFin, strPnInt, bNonConsRegChiu)
            Dim dttPrec As DataTable = Nothing
            If bConsEsPrec AndAlso nEscompOld <> 0 Then dttPrec = SaldiPrinot(strDitta, nEscompOld, strDatiniPrec, strDatfinPrec, strPnInt, bNonConsRegChiu)

            Dim dicSaldo As New Dictionary(Of Integer, Decimal), dicMastro As New Dictionary(Of Integer, Decimal)
            For Each dtr As DataRow In dttAtt.Rows
                dicSaldo(NTSCInt(dtr!pn_conto)) = NTSCDec(dtr!saldo)
            Next
            If dttPrec IsNot Nothing Then
                For Each dtr As DataRow In dttPrec.Rows
                    Dim nConto As Integer = NTSCInt(dtr!pn_conto), decPrec As Decimal = NTSCDec(dtr!saldo)
                    If nCodTric < 0 AndAlso Left(Marcatore(strDitta, nCodTric, nConto, decPrec), 1) = "C" Then
                        ' The prior year's profit and loss accounts were closed: their result.
                        decUtilePerdita -= decPrec
                    Else
                        dicMastro(nConto) = decPrec
                        dicSaldo(nConto) = If(dicSaldo.ContainsKey(nConto), dicSaldo(nConto), 0D) + decPrec
                    End If
                Next
            End If

            For Each nConto As Integer In dicSaldo.Keys
                Dim decSaldo As Decimal = dicSaldo(nConto)
                Dim strDessez As String = If(nCodTric < 0, Marcatore(strDitta, nCodTric, nConto, decSaldo), "")
                InsertSaldo(strDitta, lInstId, nConto, decSaldo, If(dicMastro.ContainsKey(nConto), dicMastro(nConto), 0D), strDessez)
                nImporto += 1
            Next
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    Private Function SaldiPrinot(ByVal strDitta As String, ByVal nEscomp As Integer, ByVal strDatIni As String, ByVal strDatFin As String, ByVal strPnInt As String, ByVal bNonConsRegChiu As Boolean) As DataTable
        Dim strSQL As String = "SELECT pn_conto, SUM(CASE WHEN pn_darave = 'D' THEN pn_importo ELSE -pn_importo END) AS saldo" & _
                               " FROM prinot WHERE codditt = @p0 AND pn_escomp = @p1 AND pn_datreg >= @p2 AND pn_datreg <= @p3"
        If strPnInt = "N" Then strSQL &= " AND (pn_integr IS NULL OR pn_integr <> 'S')"
        If bNonConsRegChiu Then strSQL &= " AND (pn_chiusecb IS NULL OR pn_chiusecb <> 'S')"
        strSQL &= " GROUP BY pn_conto HAVING SUM(CASE WHEN pn_darave = 'D' THEN pn_importo ELSE -pn_importo END) <> 0"
        Return OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, nEscomp, NTSCDate(strDatIni), NTSCDate(strDatFin))
    End Function

    ''' <summary>
    ''' The item marker of account nConto for a balance of that sign in statement nCodTric (-1 CEE,
    ''' -2 reclassified): the debit item for a balance of 0 or more, else the credit one; the other
    ''' one when that is not set. "" when the account points to no item.
    ''' </summary>
    Private Function Marcatore(ByVal strDitta As String, ByVal nCodTric As Integer, ByVal nConto As Integer, ByVal decSaldo As Decimal) As String
        Dim dtt As DataTable = OpenRecordsetPar("SELECT an_kpccee, an_kpccee2, an_rifricd, an_rifrica FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, nConto)
        If dtt.Rows.Count = 0 Then Return ""
        Dim nDare As Integer, nAvere As Integer
        If nCodTric = -1 Then
            nDare = NTSCInt(dtt.Rows(0)!an_kpccee) : nAvere = NTSCInt(dtt.Rows(0)!an_kpccee2)
        Else
            nDare = NTSCInt(dtt.Rows(0)!an_rifricd) : nAvere = NTSCInt(dtt.Rows(0)!an_rifrica)
        End If
        Return Voce(nCodTric, If(decSaldo >= 0, If(nDare <> 0, nDare, nAvere), If(nAvere <> 0, nAvere, nDare)))
    End Function

    Private Function Voce(ByVal nCodTric As Integer, ByVal nVoce As Integer) As String
        If nVoce = 0 Then Return ""
        Dim dtt As DataTable = OpenRecordsetPar("SELECT vr_dessez FROM vociric WHERE vr_codtric = @p0 AND vr_codvoce = @p1", CLE__APP.DBTIPO.DBAZI, nCodTric, nVoce)
        Return If(dtt.Rows.Count = 0, "", NTSCStr(dtt.Rows(0)!vr_dessez).Trim)
    End Function

    Private Sub InsertSaldo(ByVal strDitta As String, ByVal lInstId As Integer, ByVal nConto As Integer, ByVal decSaldo As Decimal, ByVal decMastro As Decimal, ByVal strDessez As String)
        Dim dtt As DataTable = OpenRecordsetPar("SELECT an_descr1, an_tipo FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, nConto)
        Dim strDescr As String = If(dtt.Rows.Count > 0, NTSCStr(dtt.Rows(0)!an_descr1), "")
        Dim strTipo As String = If(dtt.Rows.Count > 0, NTSCStr(dtt.Rows(0)!an_tipo), "")
        ExecutePar("INSERT INTO tsaldi (codditt, instid, sa_sotcon, sa_descr, sa_tipo, sa_saldo, sa_mastro, sa_dessez) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)", _
                   CLE__APP.DBTIPO.DBAZI, strDitta, lInstId, nConto, strDescr, strTipo, decSaldo, decMastro, If(strDessez = "", CObj(DBNull.Value), strDessez))
    End Sub

    ''' <summary>
    ''' Adds decImporto to the balance of account nConto in tsaldi (the row is made when missing)
    ''' and sets its item marker for the new sign; statement nCodTric as CreaSaldi.
    ''' </summary>
    Private Sub AggiungiAlSaldo(ByVal strDitta As String, ByVal lInstId As Integer, ByVal nConto As Integer, ByVal decImporto As Decimal, ByVal nCodTric As Integer)
        Dim dtt As DataTable = OpenRecordsetPar("SELECT sa_saldo FROM tsaldi WHERE codditt = @p0 AND instid = @p1 AND sa_sotcon = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, lInstId, nConto)
        If dtt.Rows.Count = 0 Then
            InsertSaldo(strDitta, lInstId, nConto, decImporto, 0D, If(nCodTric < 0, Marcatore(strDitta, nCodTric, nConto, decImporto), ""))
        Else
            Dim decSaldo As Decimal = NTSCDec(dtt.Rows(0)!sa_saldo) + decImporto
            Dim strDessez As String = If(nCodTric < 0, Marcatore(strDitta, nCodTric, nConto, decSaldo), "")
            ExecutePar("UPDATE tsaldi SET sa_saldo = @p0, sa_dessez = @p1 WHERE codditt = @p2 AND instid = @p3 AND sa_sotcon = @p4", CLE__APP.DBTIPO.DBAZI, _
                       decSaldo, If(strDessez = "", CObj(DBNull.Value), strDessez), strDitta, lInstId, nConto)
        End If
    End Sub

    ''' <summary>The profit (positive, a credit) or loss of the prior year on account nConto.</summary>
    Public Overridable Function AddUtilePerdita(ByVal strDitta As String, ByVal nConto As Integer, ByVal decUtilePerdita As Decimal, ByVal lInstId As Integer) As Boolean
        Try
            AggiungiAlSaldo(strDitta, lInstId, nConto, -decUtilePerdita, -1)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>The rounding difference decImporto (debit positive) on the difference account nConto.</summary>
    Public Overridable Function WriTsaldiEuro(ByVal strDitta As String, ByVal lInstId As Integer, ByVal nConto As Integer, ByVal decImporto As Decimal, ByVal nCodTric As Integer) As Boolean
        Try
            AggiungiAlSaldo(strDitta, lInstId, nConto, decImporto, nCodTric)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>The item markers set again for the sign each balance has now (statement -1 or -2).</summary>
    Public Overridable Function AggiornaDessez(ByVal strDitta As String, ByVal nCodTric As Integer, ByVal lInstId As Integer) As Boolean
        Try
            Dim dtt As DataTable = OpenRecordsetPar("SELECT sa_sotcon, sa_saldo FROM tsaldi WHERE codditt = @p0 AND instid = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lInstId)
            For Each dtr As DataRow In dtt.Rows
                Dim strDessez As String = Marcatore(strDitta, nCodTric, NTSCInt(dtr!sa_sotcon), NTSCDec(dtr!sa_saldo))
                ExecutePar("UPDATE tsaldi SET sa_dessez = @p0 WHERE codditt = @p1 AND instid = @p2 AND sa_sotcon = @p3", CLE__APP.DBTIPO.DBAZI, _
                           If(strDessez = "", CObj(DBNull.Value), strDessez), strDitta, lInstId, NTSCInt(dtr!sa_sotcon))
            Next
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>
    ''' For reclassification type nCodTric: each balance gets the item of its account's function
    ''' account (an_funzion, or the account itself) in anatric, by its sign.
    ''' </summary>
    Public Overridable Function AggiornaContofunzionamento(ByVal strDitta As String, ByVal nCodTric As Integer, ByVal bProfes As Boolean, ByVal lInstId As Integer) As Boolean
        Try
            Dim dtt As DataTable = OpenRecordsetPar("SELECT sa_sotcon, sa_saldo, an_funzion FROM tsaldi LEFT JOIN anagra ON anagra.codditt = tsaldi.codditt AND an_conto = sa_sotcon" & _
                                                    " WHERE tsaldi.codditt = @p0 AND instid = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lInstId)
            For Each dtr As DataRow In dtt.Rows
                Dim nConto As Integer = NTSCInt(dtr!sa_sotcon), strDare As String = "", strAvere As String = ""
                Dim bPassa As Boolean = NTSCInt(dtr!an_funzion) <> 0
                If bPassa Then nConto = NTSCInt(dtr!an_funzion)
                Dim strDessez As String = ""
                If GetRiferimContoFunzion(strDitta, nConto, bPassa, nCodTric, bProfes, strDare, strAvere) Then
                    Dim nDare As Integer = NTSCInt(strDare), nAvere As Integer = NTSCInt(strAvere)
                    strDessez = Voce(nCodTric, If(NTSCDec(dtr!sa_saldo) >= 0, If(nDare <> 0, nDare, nAvere), If(nAvere <> 0, nAvere, nDare)))
                End If
                ExecutePar("UPDATE tsaldi SET sa_dessez = @p0 WHERE codditt = @p1 AND instid = @p2 AND sa_sotcon = @p3", CLE__APP.DBTIPO.DBAZI, _
                           If(strDessez = "", CObj(DBNull.Value), strDessez), strDitta, lInstId, NTSCInt(dtr!sa_sotcon))
            Next
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>
    ''' The debit (strCoCeeP) and credit (strCoRicP) items of function account nConto in
    ''' reclassification type nCodTric (anatric); False when it has none.
    ''' </summary>
    Public Overridable Function GetRiferimContoFunzion(ByVal strDitta As String, ByVal nConto As Integer, ByVal bPassa As Boolean, ByVal nCodTric As Integer, ByVal bProfes As Boolean, ByRef strCoCeeP As String, ByRef strCoRicP As String) As Boolean
        Try
            strCoCeeP = "" : strCoRicP = ""
            Dim dtt As DataTable = OpenRecordsetPar("SELECT ant_kpcrd, ant_kpcra FROM anatric WHERE codditt = @p0 AND ant_conto = @p1 AND ant_codtric = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, nConto, nCodTric)
            If dtt.Rows.Count = 0 Then Return False
            If NTSCInt(dtt.Rows(0)!ant_kpcrd) <> 0 Then strCoCeeP = NTSCInt(dtt.Rows(0)!ant_kpcrd).ToString
            If NTSCInt(dtt.Rows(0)!ant_kpcra) <> 0 Then strCoRicP = NTSCInt(dtt.Rows(0)!ant_kpcra).ToString
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>
    ''' The balances of instance lInstId: nTipo 0 every row (sa_*), 1 the total of each section
    ''' (SEZBIL, Saldo), 2 each account's balance with its section (SEZBIL, Saldo), by section.
    ''' </summary>
    Public Overridable Function GetSaldi(ByVal strDitta As String, ByVal lInstId As Integer, ByVal nTipo As Integer, ByRef dttOut As DataTable) As Boolean
        Try
            Dim strSQL As String
            Select Case nTipo
                Case 1
                    strSQL = "SELECT SUBSTRING(sa_dessez, 1, 1) AS SEZBIL, SUM(sa_saldo) AS Saldo FROM tsaldi WHERE codditt = @p0 AND instid = @p1" & _
                             " AND sa_dessez IS NOT NULL GROUP BY SUBSTRING(sa_dessez, 1, 1) ORDER BY SUBSTRING(sa_dessez, 1, 1)"
                Case 2
                    strSQL = "SELECT SUBSTRING(sa_dessez, 1, 1) AS SEZBIL, sa_saldo AS Saldo, sa_sotcon FROM tsaldi WHERE codditt = @p0 AND instid = @p1" & _
                             " AND sa_dessez IS NOT NULL AND sa_saldo <> 0 ORDER BY SUBSTRING(sa_dessez, 1, 1), sa_sotcon"
                Case Else
                    strSQL = "SELECT sa_sotcon, sa_descr, sa_tipo, sa_dessez, sa_saldo, sa_mastro FROM tsaldi WHERE codditt = @p0 AND instid = @p1 ORDER BY sa_dessez, sa_sotcon"
            End Select
            Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lInstId)
            If dttOut Is Nothing Then dttOut = New DataTable
            dttOut.Clear()
            dttOut.Merge(dtt)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>The account (an_conto) of a contra account: nConto when it is an account of the company, else the first account of contra account code nContr (an_controp); 0 when none.</summary>
    Public Overridable Function TrovaContoDaContrEConto(ByVal strDitta As String, ByVal nContr As Integer, ByVal nConto As Integer) As Integer
        Try
            If nConto <> 0 AndAlso OpenRecordsetPar("SELECT an_conto FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, nConto).Rows.Count > 0 Then Return nConto
            If nContr = 0 Then Return 0
            Dim dtt As DataTable = OpenRecordsetPar("SELECT MIN(an_conto) FROM anagra WHERE codditt = @p0 AND an_controp = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, nContr)
            Return NTSCInt(dtt.Rows(0)(0))
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>The company's register record (REI, CCIAA) of anaditau.</summary>
    Public Overridable Function GetAnaditau(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
        Try
            dttOut = OpenRecordsetPar("SELECT * FROM anaditau WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

#End Region

#Region " Modelli "

    ''' <summary>The European-format model: the rows of its first sheet as columns F1, F2 ... (code, description, internal code, grouping "SI").</summary>
    Public Overridable Function GetDataBilEur(ByVal strFileModel As String, ByRef dttOut As DataTable, ByRef strMsgError As String) As Boolean
        Return LeggiModello(strFileModel, dttOut, strMsgError)
    End Function

    ''' <summary>The NotaX chart model (PDC_*.XLSX), as GetDataBilEur.</summary>
    Public Overridable Function GetDataNotagen(ByVal strFileModel As String, ByRef dttOut As DataTable, ByRef strMsgError As String) As Boolean
        Return LeggiModello(strFileModel, dttOut, strMsgError)
    End Function

    ''' <summary>
    ''' The first sheet of a workbook (.xlsx) or the lines of a text file (separated by ";", "|"
    ''' or tabs) as text columns F1 ... Fn, as a sheet read without headers.
    ''' </summary>
    Private Function LeggiModello(ByVal strFileModel As String, ByRef dttOut As DataTable, ByRef strMsgError As String) As Boolean
        strMsgError = ""
        If Not File.Exists(strFileModel) Then
            strMsgError = oApp.Tr(Me, 129321200000000001, "File modello '|" & strFileModel & "|' non trovato.")
            Return False
        End If
        Dim lstRighe As New List(Of String())
        Try
            If Path.GetExtension(strFileModel).ToLower.StartsWith(".xls") Then
                Dim oExcel As New Microsoft.Office.Interop.Excel.ApplicationClass
                Try
                    Dim oWb As Microsoft.Office.Interop.Excel.Workbook = oExcel.Workbooks.Open(strFileModel, , True)
                    Dim oWs As Microsoft.Office.Interop.Excel.Worksheet = CType(oWb.Worksheets.Item(1), Microsoft.Office.Interop.Excel.Worksheet)
                    Dim nUltRiga As Integer = oWs.Cells(1, 1).End(Microsoft.Office.Interop.Excel.XlDirection.xlDown).Row
                    If NTSCStr(oWs.Cells(1, 1).Value) = "" Then nUltRiga = 0
                    For nR As Integer = 1 To nUltRiga
                        Dim lst As New List(Of String)
                        For nC As Integer = 1 To 8
                            lst.Add(NTSCStr(oWs.Cells(nR, nC).Value).Trim)
                        Next
                        lstRighe.Add(lst.ToArray)
                    Next
                Finally
                    oExcel.Quit()
                End Try
            Else
                For Each strRiga As String In File.ReadAllLines(strFileModel)
                    If strRiga.Trim <> "" Then lstRighe.Add(Array.ConvertAll(strRiga.Split(New Char() {";"c, "|"c, ControlChars.Tab}), Function(s) s.Trim))
                Next
            End If
        Catch ex As Exception
            strMsgError = oApp.Tr(Me, 129321200000000002, "Impossibile leggere il file modello '|" & strFileModel & "|': |" & ex.Message & "|")
            Return False
        End Try
        dttOut = New DataTable
        Dim nCol As Integer = 4
        For Each ar As String() In lstRighe
            nCol = Math.Max(nCol, ar.Length)
        Next
        For i As Integer = 1 To nCol
            dttOut.Columns.Add("F" & i, GetType(String))
        Next
        For Each ar As String() In lstRighe
            Dim dtr As DataRow = dttOut.NewRow
            For i As Integer = 0 To ar.Length - 1
                dtr(i) = ar(i)
            Next
            dttOut.Rows.Add(dtr)
        Next
        Return True
    End Function

#End Region
End Class
