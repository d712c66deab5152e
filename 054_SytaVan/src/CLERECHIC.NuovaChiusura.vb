''' <summary>
''' The new closing that the closing screen (149 FRMRECHIC.Nuovo) shows: the grid of the cash
''' point's open period and its header. No file defined GeneraDataTable; written from what the
''' screen reads (the rows and the column positions its totals use) and from the members here that
''' only it calls (RitornaRigaDaCausale, AggiornaImporti, AssegnaValuta, VerificaColonnePezziBanconote).
''' </summary>
Partial Public Class CLERECHIC

    ''' <summary>The causes of the grid's rows, in order, and how each counts in the total row (A adds, D takes off, N the total).</summary>
    Private Shared ReadOnly arrCausali As String() = {"S", "V", "D", "N", "I", "E", "A", "P", "F", "T"}
    Private Shared ReadOnly arrOperaz As String() = {"A", "A", "A", "D", "A", "D", "A", "D", "D", "N"}
    ''' <summary>The means of payment: columns 8 to Count - 4 of the grid, which the screen sums into cd_totale.</summary>
    Private Shared ReadOnly arrMezzi As String() = {"cd_contanti", "cd_cartecredito", "cd_bancomat", "cd_assegni", "cd_buonipasto", "cd_finanziamento", "cd_altro", "cd_tessera"}

    ''' <summary>
    ''' dttChic: one row per cause (S previous balance, V opening, D documents, N credit notes, I other
    ''' takings, E other debts, A deposits, P withdrawals, F withdrawal at closing, T total), with the
    ''' amounts by means of payment (cd_contnoval the local cash, cd_contval1-5 the foreign cash of the
    ''' header's currencies, cd_contanti all cash at the exchange rate) and xx_operaz; the total row
    ''' is the A rows less the D rows. dttTotDoc: the header to save (rechiusc, with the pieces counted,
    ''' the exchange rates xx_cambio1-5 and xx_totale, the total in the till). The period runs from the
    ''' opening movement up to now (lChiusura 0).
    ''' </summary>
    Public Overridable Function GeneraDataTable(ByRef dttChic As DataTable, ByRef dttTotDoc As DataTable) As Boolean
        Dim dttApertura As New DataTable
        Dim dttDati As DataTable = Nothing
        Dim dttValu As New DataTable
        Dim strPc As String
        Dim i, j As Integer
        Try
            strPc = GetPcName(False)
            lChiusura = 0
            lSerieChius = 0
            dtDaDataChiu = IntSetDate("01/01/1900")
            dDaOraChiu = 0
            ' The opening movements come latest first: the period starts at the earliest.
            If VerificaApertura(dttApertura) Then
                dtDaDataChiu = NTSCDate(dttApertura.Rows(dttApertura.Rows.Count - 1)!mc_datmov)
                dDaOraChiu = NTSCDec(dttApertura.Rows(dttApertura.Rows.Count - 1)!mc_oramovi)
            End If
            dtADataChiu = Date.MinValue
            daOrachiu = 0

            ' The header
            If Not oCldChic.GetTestaChiusura(strDittaCorrente, dttTotDoc) Then Return False
            Dim dtrTesta As DataRow = dttTotDoc.NewRow
            dtrTesta!codditt = strDittaCorrente
            dtrTesta!cc_progr = 0
            dtrTesta!cc_codrepc = strPc
            dtrTesta!cc_dachiu = Today
            dtrTesta!cc_opnome = oApp.User.Nome
            For j = 1 To 5
                dtrTesta("cc_codvaluta" & j) = 0
            Next
            dttTotDoc.Rows.Add(dtrTesta)
            VerificaColonnePezziBanconote(dttTotDoc)
            For Each strCol As String In New String() {"cc_cent01", "cc_cent02", "cc_cent05", "cc_cent10", "cc_cent20", "cc_cent50", "cc_euro01", "cc_euro02",
                                                       "cc_euro05", "cc_euro10", "cc_euro20", "cc_euro50", "cc_euro100", "cc_euro200", "cc_euro500"}
                dtrTesta(strCol) = 0
            Next
            For j = 1 To 5
                dttTotDoc.Columns.Add("xx_cambio" & j, GetType(Decimal))
            Next
            dttTotDoc.Columns.Add("xx_totale", GetType(Decimal))

            ' The grid
            dttChic = New DataTable("RECHIUSCD")
            dttChic.Columns.Add("codditt", GetType(String))
            dttChic.Columns.Add("cd_causale", GetType(String))
            dttChic.Columns.Add("cd_contnoval", GetType(Decimal))
            For j = 1 To 5
                dttChic.Columns.Add("cd_contval" & j, GetType(Decimal))
            Next
            For Each strCol As String In arrMezzi
                dttChic.Columns.Add(strCol, GetType(Decimal))
            Next
            dttChic.Columns.Add("cd_totale", GetType(Decimal))
            dttChic.Columns.Add("cd_riga", GetType(Integer))
            dttChic.Columns.Add("xx_operaz", GetType(String))
            For i = 0 To arrCausali.Length - 1
                dttChic.Rows.Add(strDittaCorrente, arrCausali(i))
                dttChic.Rows(i)!cd_riga = i + 1
                dttChic.Rows(i)!xx_operaz = arrOperaz(i)
            Next
            nRigaPrelChius = 8
            nRigaTotale = 9

            ' S: what the last closing left in the till, in its currencies.
            If Not oCldChic.GetSaldoPrecedente(strDittaCorrente, strPc, dttDati) Then Return False
            If dttDati.Rows.Count > 0 Then
                For j = 1 To 5
                    dtrTesta("cc_codvaluta" & j) = NTSCInt(dttDati.Rows(0)("cc_codvaluta" & j))
                Next
                For Each dtc As DataColumn In dttChic.Columns
                    If dtc.DataType Is GetType(Decimal) AndAlso dtc.ColumnName <> "cd_totale" Then dttChic.Rows(0)(dtc.ColumnName) = NTSCDec(dttDati.Rows(0)(dtc.ColumnName))
                Next
                ' The cash of the saved total row already holds the foreign cash: keep the local part.
                dttChic.Rows(0)!cd_contanti = dttChic.Rows(0)!cd_contnoval
            End If

            ' D and N: what the documents and the credit notes collected.
            Dim arrDoc As String() = {"'A', 'C', 'F', 'S', 'B'", "'N'"}
            For i = 0 To 1
                If Not oCldChic.GetIncassiDocumenti(strDittaCorrente, strPc, arrDoc(i), dttDati) Then Return False
                AggiornaImporti(dttDati, dttChic.Rows(2 + i))
                If Not oCldChic.GetIncassiValuta(strDittaCorrente, strPc, arrDoc(i), dttDati) Then Return False
                AssegnaValuta(dttDati, dttChic.Rows(2 + i), dtrTesta)
            Next

            ' The cash movements, each cause on its row.
            If Not oCldChic.GetMovimentiAperti(strDittaCorrente, strPc, dttDati) Then Return False
            For Each strCausale As String In New String() {"V", "I", "E", "A", "P", "F"}
                Dim nRiga As Integer = RitornaRigaDaCausale(strCausale)
                Dim dttCaus As DataTable = dttDati.Clone
                For Each dtr As DataRow In dttDati.Select("mc_causale = " & CStrSQL(strCausale))
                    dttCaus.ImportRow(dtr)
                Next
                If nRiga >= 0 AndAlso dttCaus.Rows.Count > 0 Then AggiornaImporti(dttCaus, dttChic.Rows(nRiga))
            Next

            ' The exchange rates of the header's currencies.
            For j = 1 To 5
                dttTotDoc.Rows(0)("xx_cambio" & j) = 1D
                If NTSCInt(dtrTesta("cc_codvaluta" & j)) <> 0 Then
                    oCldChic.ValCodiceDb(NTSCStr(dtrTesta("cc_codvaluta" & j)), strDittaCorrente, "TABVALU", "N", "", dttValu, "", "", "")
                    If dttValu.Rows.Count > 0 Then dttTotDoc.Rows(0)("xx_cambio" & j) = NTSCDec(dttValu.Rows(0)!tb_cambvenret)
                End If
            Next

            ' Local cash, then all cash at the rates, then each row's total; the total row last.
            For i = 0 To nRigaTotale - 1
                With dttChic.Rows(i)
                    If i > 0 Then .Item("cd_contnoval") = NTSCDec(.Item("cd_contanti"))
                    Dim dCont As Decimal = NTSCDec(.Item("cd_contnoval"))
                    For j = 1 To 5
                        dCont += NTSCDec(.Item("cd_contval" & j)) * NTSCDec(dttTotDoc.Rows(0)("xx_cambio" & j))
                    Next
                    .Item("cd_contanti") = dCont
                End With
            Next
            For Each dtc As DataColumn In dttChic.Columns
                If dtc.DataType IsNot GetType(Decimal) OrElse dtc.ColumnName = "cd_totale" Then Continue For
                Dim dTot As Decimal = 0
                For i = 0 To nRigaTotale - 1
                    If arrOperaz(i) = "A" Then dTot += NTSCDec(dttChic.Rows(i)(dtc)) Else dTot -= NTSCDec(dttChic.Rows(i)(dtc))
                Next
                dttChic.Rows(nRigaTotale)(dtc) = dTot
            Next
            For i = 0 To nRigaTotale
                Dim dTotale As Decimal = 0
                For Each strCol As String In arrMezzi
                    dTotale += NTSCDec(dttChic.Rows(i)(strCol))
                Next
                dttChic.Rows(i)!cd_totale = dTotale
            Next
            dttTotDoc.Rows(0)!xx_totale = dttChic.Rows(nRigaTotale)!cd_totale

            ' Zeros show blank, as in a closing opened again.
            For Each dtr As DataRow In dttChic.Rows
                For Each dtc As DataColumn In dttChic.Columns
                    If dtc.DataType Is GetType(Decimal) AndAlso NTSCDec(dtr(dtc)) = 0 Then dtr(dtc) = DBNull.Value
                Next
            Next
            dttChic.AcceptChanges()
            dttTotDoc.AcceptChanges()
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function
End Class
