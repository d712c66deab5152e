''' <summary>The order ticket: new, lines, totals, save, reopen, cancel, and the document it becomes.</summary>
Partial Public Class CLEREGSRE

    Private dttStrTestcom As DataTable = Nothing
    Private dttStrMovcom As DataTable = Nothing

#Region " Nuova / apri "
    ''' <summary>
    ''' Starts a new order ticket for the generic customer on this cash point with the retail
    ''' defaults (document type, bill type, payment, series, warehouse, price list); ds becomes
    ''' the entity's DataSet (TESTA, CORPO).
    ''' </summary>
    Public Overridable Function NuovaComanda(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        Dim dtt As New DataTable
        Try
            If strDitta <> "" Then strDittaCorrente = strDitta
            dttEc.Clear()
            dttEt.Clear()
            dttEc.AcceptChanges()
            dsShared.Tables("REPRATRESI").Clear()
            Dim dr As DataRow = dttEt.NewRow
            dr!et_numcom = oCldGsre.ProssimoNumCom(strDittaCorrente)
            dr!et_tipork = Opzione("TipoRkComanda", "C")
            dr!et_anno = Date.Today.Year
            dr!et_serie = Opzione("SerieComanda", "")
            dr!et_datcom = Date.Now
            dr!et_datdoc = Date.Today
            ' The promotions of today at this hour (hours.minutes), as the offers give them; left
            ' empty they read as 1-1-1900 hour 0, promotions blocked on the totals.
            dr!et_datpromo = Date.Today
            dr!et_orpromo = ((Now.Hour * 100) + Now.Minute) / 100
            dr!et_conto = lClienteGenerico
            dr!et_tipobf = If(LeggiPers("RetailDefTipobf", dtt), NTSCInt(dtt.Rows(0)!val), 0)
            dr!et_codpaga = If(LeggiPers("RetailDefPaga", dtt), NTSCInt(dtt.Rows(0)!val), 0)
            dr!et_magaz = If(LeggiPers("RetailDefMagaz", dtt), NTSCInt(dtt.Rows(0)!val), 1)
            dr!et_listino = If(LeggiPers("RetailDefListino", dtt), NTSCInt(dtt.Rows(0)!val), 1)
            dr!et_scorpo = "S"
            dr!et_codrepc = If(dttPC.Rows.Count > 0, NTSCStr(dttPC.Rows(0)!tb_codrepc), strNomePc)
            dr!et_opnome = If(strOperatore <> "", strOperatore, oApp.User.Nome)
            dttEt.Rows.Add(dr)
            dttEt.AcceptChanges()
            NuovaTestac()
            PagamentiTesta(dr)
            CaricaCliente(lClienteGenerico)
            strTipo = "C"
            bNew = True
            bHasChanges = False
            ' A return, defect or gift mode still on: the screen switches it off (ANNULRESO).
            If bReso OrElse bDifetto OrElse strOmaggio <> "" Then ThrowRemoteEvent(New NTSEventArgs("ANNULRESO", ""))
            bReso = False
            bDocNonModificabile = False
            bNoModifica = bNoAperturaCassa
            lTessera = 0
            ' The generic customer shown again in the customer's panel.
            ThrowRemoteEvent(New NTSEventArgs("DESCRCLIE", ""))
            ds = dsGsre
            ' The promotions are read again for the new sale (no card yet): the screen shows none of an earlier sale (AGGIPROMO).
            dttPromo = New DataTable
            ThrowRemoteEvent(New NTSEventArgs("AGGIPROMO", ""))
            CalcolaTotali()
            dttEt.AcceptChanges()
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>The customer lConto into dttClie (a row with only an_conto when he isn't in ANAGRA: the generic customer), with his points in xx_punti.</summary>
    Public Overridable Sub CaricaCliente(ByVal lConto As Integer)
        dttClie = oCldGsre.LeggiAnagra(strDittaCorrente, lConto)
        If Not dttClie.Columns.Contains("xx_punti") Then dttClie.Columns.Add("xx_punti", GetType(Decimal)).DefaultValue = 0D
        If dttClie.Rows.Count = 0 Then
            Dim dr As DataRow = dttClie.NewRow
            dr!an_conto = lConto
            dttClie.Rows.Add(dr)
        End If
        dttClie.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Opens order lNum (strTipoRk blank) or document strTipoRk/lAnno/strSerie/lNum into TESTA and
    ''' CORPO; ds becomes the entity's DataSet. A document opens as such (strTipo D).
    ''' </summary>
    Public Overridable Function ApriDocu(ByVal strTipoRk As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByRef ds As DataSet) As Boolean
        Try
            Dim dttT As DataTable, dttC As DataTable, strPreT As String, strPreC As String
            If NTSCStr(strTipoRk).Trim = "" Then
                dttT = oCldGsre.LeggiTestCom(strDittaCorrente, lNum)
                dttC = oCldGsre.LeggiMovCom(strDittaCorrente, lNum)
                strPreT = "tc_" : strPreC = "mc_"
            Else
                dttT = oCldGsre.LeggiTestmag(strDittaCorrente, strTipoRk, lAnno, strSerie, lNum)
                dttC = oCldGsre.LeggiMovmag(strDittaCorrente, strTipoRk, lAnno, strSerie, lNum)
                strPreT = "tm_" : strPreC = "mm_"
            End If
            If dttT.Rows.Count = 0 Then
                Messaggio(oApp.Tr(Me, 130100000000020101, "Documento inesistente."))
                Return False
            End If
            dttEc.Clear()
            dttEt.Clear()
            Dim drT As DataRow = dttEt.NewRow
            CopiaDaDb(dttT.Rows(0), strPreT, drT, "et_")
            dttEt.Rows.Add(drT)
            If strPreT = "tm_" Then drT!et_tipork = strTipoRk : drT!et_numdoc = lNum
            NuovaTestac()
            PagamentiTesta(drT)
            ' The saved lines come back as they were, not filled anew from their articles.
            bInCompilaRiga = True
            For Each drDb As DataRow In dttC.Rows
                Dim drC As DataRow = dttEc.NewRow
                CopiaDaDb(drDb, strPreC, drC, "ec_")
                drC!xxo_aliq = oCldGsre.AliquotaIva(NTSCInt(drC!ec_codiva))
                dttEc.Rows.Add(drC)
            Next
            bInCompilaRiga = False
            For Each drC As DataRow In dttEc.Rows
                CalcolaRiga(drC)
            Next
            CaricaCliente(NTSCInt(drT!et_conto))
            ' The sale's customer shown in the customer's panel.
            ThrowRemoteEvent(New NTSEventArgs("DESCRCLIE", ""))
            strTipo = If(strPreT = "tc_", "C", "D")
            bNew = False
            bHasChanges = False
            bDocNonModificabile = (strTipo = "D")
            CalcolaTotali()
            dttEt.AcceptChanges()
            dttEc.AcceptChanges()
            ds = dsGsre
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    Private Sub CopiaDaDb(ByVal drDb As DataRow, ByVal strPreDb As String, ByVal drMem As DataRow, ByVal strPreMem As String)
        For Each col As DataColumn In drDb.Table.Columns
            If Not col.ColumnName.StartsWith(strPreDb) Then Continue For
            Dim strMem As String = strPreMem & col.ColumnName.Substring(strPreDb.Length)
            If Not drMem.Table.Columns.Contains(strMem) OrElse IsDBNull(drDb(col)) Then Continue For
            Try
                drMem(strMem) = Convert.ChangeType(drDb(col), drMem.Table.Columns(strMem).DataType)
            Catch
                ' A value that doesn't fit the column (text in a number) keeps the default.
            End Try
        Next
    End Sub

    ''' <summary>Column name -> value of drMem for the columns of dttDb (prefix strPreDb), each value of the database column's type.</summary>
    Private Function VersoDb(ByVal drMem As DataRow, ByVal strPreMem As String, ByVal dttDb As DataTable, ByVal strPreDb As String) As Dictionary(Of String, Object)
        Dim d As New Dictionary(Of String, Object)
        d("codditt") = strDittaCorrente
        For Each col As DataColumn In drMem.Table.Columns
            If Not col.ColumnName.StartsWith(strPreMem) Then Continue For
            Dim strDb As String = strPreDb & col.ColumnName.Substring(strPreMem.Length)
            If Not dttDb.Columns.Contains(strDb) Then Continue For
            Dim o As Object = drMem(col)
            If IsDBNull(o) Then d(strDb) = DBNull.Value : Continue For
            Try
                d(strDb) = Convert.ChangeType(o, dttDb.Columns(strDb).DataType)
            Catch
                d(strDb) = DBNull.Value
            End Try
        Next
        Return d
    End Function
#End Region

#Region " Righe "
    ''' <summary>
    ''' Adds dQuant of article strCodart (code or alternative code) as a new line at the price of
    ''' the order's price list, with its VAT; False, with a message, for an unknown article.
    ''' </summary>
    Public Overridable Function AggiungiArticolo(ByVal strCodart As String, ByVal dQuant As Decimal) As Boolean
        Try
            If bNoModifica OrElse bDocNonModificabile Then
                Messaggio(oApp.Tr(Me, 130100000000020102, "Documento non modificabile."))
                Return False
            End If
            Dim drA As DataRow = ArticoloValido(strCodart)
            If drA Is Nothing Then Return False
            Dim dr As DataRow = dttEc.NewRow
            dr!ec_riga = ProssimaRiga()
            CompilaRigaDaArticolo(dr, drA, dQuant)
            ' Added whole (not typed): not a new line the detail waits for.
            dr!xxo_bnew = "N"
            dttEc.Rows.Add(dr)
            bHasChanges = True
            CalcolaTotali()
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>The article of code (or alternative code) strCodart with its VAT rate; Nothing, with a message, when it is unknown or blocked.</summary>
    Protected Function ArticoloValido(ByVal strCodart As String) As DataRow
        Dim dttArt As DataTable = oCldGsre.LeggiArtico(strDittaCorrente, NTSCStr(strCodart).Trim)
        If dttArt.Rows.Count = 0 Then
            Messaggio(oApp.Tr(Me, 130100000000020103, "Articolo |" & strCodart & "| inesistente."))
            Return Nothing
        End If
        If NTSCStr(dttArt.Rows(0)!ar_blocco) = "S" Then
            Messaggio(oApp.Tr(Me, 130100000000020104, "Articolo |" & strCodart & "| bloccato."))
            Return Nothing
        End If
        Return dttArt.Rows(0)
    End Function

    ''' <summary>Fills line dr with article drA (description, unit, VAT, sales account, the order's warehouse) at the price of the order's price list for dQuant.</summary>
    Protected Sub CompilaRigaDaArticolo(ByVal dr As DataRow, ByVal drA As DataRow, ByVal dQuant As Decimal)
        Dim bPrima As Boolean = bInCompilaRiga
        bInCompilaRiga = True
        Try
            Dim drE As DataRow = dttEt.Rows(0)
            dr!ec_codart = NTSCStr(drA!ar_codart)
            dr!ec_descr = NTSCStr(drA!ar_descr)
            dr!ec_desint = NTSCStr(drA!ar_desint)
            dr!ec_unmis = NTSCStr(drA!ar_unmis)
            dr!ec_ump = NTSCStr(drA!ar_unmis)
            dr!ec_codiva = NTSCInt(drA!ar_codiva)
            dr!ec_controp = NTSCInt(drA!ar_controp)
            dr!xxo_aliq = NTSCDec(drA!xx_aliq)
            dr!ec_magaz = NTSCInt(drE!et_magaz)
            dr!ec_commeca = NTSCInt(drE!et_commeca)
            dr!ec_codrepc = NTSCStr(drE!et_codrepc)
            dr!ec_opnome = NTSCStr(drE!et_opnome)
            dr!ec_perqta = 1D
            dr!ec_stasino = "S"
            dr!xxo_gescomm = NTSCStr(drA!ar_gescomm)
            dr!xxo_gesfasi = NTSCStr(drA!ar_gesfasi)
            dr!xxo_geslotti = NTSCStr(drA!ar_geslotti)
            dr!xxo_gestmatr = NTSCStr(drA!ar_gestmatr)
            dr!xxo_gesubic = NTSCStr(drA!ar_gesubic)
            dr!xxo_bnew = "S"
            dr!ec_quant = dQuant
            dr!ec_colli = 0D
            Dim dttPrz As DataTable = oCldGsre.LeggiPrezzo(strDittaCorrente, NTSCStr(drA!ar_codart), NTSCInt(drE!et_listino))
            Dim dPrezzo As Decimal = If(dttPrz.Rows.Count > 0, NTSCDec(dttPrz.Rows(0)!lc_prezzo), 0D)
            dr!ec_prelist = dPrezzo
            dr!ec_prezzo = dPrezzo
            dr!ec_preziva = Math.Round(dPrezzo * (1D + NTSCDec(dr!xxo_aliq) / 100D), 2)
            If bReso OrElse bDifetto Then dr!ec_quant = -Math.Abs(dQuant) : dr!xxo_reso = If(bReso, "R", "D")
            CalcolaRiga(dr)
        Finally
            bInCompilaRiga = bPrima
        End Try
    End Sub

    Private bInCompilaRiga As Boolean = False
    Private Shared ReadOnly COLONNE_IMPORTO As String() = {"ec_quant", "ec_prezzo", "ec_preziva", "ec_scont1", "ec_scont2", "ec_scont3", "ec_scont4", "ec_scont5", "ec_scont6", "ec_scontv"}
    Private drArticoloRifiutato As DataRow = Nothing
    Private drArticoloAccettato As DataRow = Nothing

    ''' <summary>
    ''' An article code put on a line (typed at the till, in the grid or picked from the zoom) is
    ''' checked as AggiungiArticolo checks it: an unknown or blocked one is refused with its message.
    ''' </summary>
    Protected Overridable Sub BeforeColUpdate_CORPO(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        ' A return line (xxo_reso R, or D of a defective) keeps its sign whatever quantity is given.
        If e.Column.ColumnName = "ec_quant" AndAlso (NTSCStr(e.Row!xxo_reso) = "R" OrElse NTSCStr(e.Row!xxo_reso) = "D") Then e.ProposedValue = -Math.Abs(NTSCDec(e.ProposedValue))
        If bInCompilaRiga OrElse e.Column.ColumnName <> "ec_codart" Then Return
        Dim strCod As String = NTSCStr(e.ProposedValue).Trim
        If strCod = "" OrElse strCod = NTSCStr(e.Row!ec_codart).Trim Then Return
        If ArticoloValido(strCod) IsNot Nothing Then drArticoloAccettato = e.Row : Return
        e.ProposedValue = e.Row!ec_codart
        ' A line with nothing else on it (the new line of the till) goes away with the code refused.
        If NTSCStr(e.Row!ec_descr).Trim = "" Then drArticoloRifiutato = e.Row
    End Sub

    ''' <summary>The article accepted fills its line (description, price of the price list, VAT; one piece when no quantity was given), then the totals; a quantity, price or discount changed gives the line's amounts and the totals again.</summary>
    Protected Overridable Sub AfterColUpdate_CORPO(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        If bInCompilaRiga Then Return
        ' A quantity, price or discount changed on a line: its amounts and the totals again.
        If Array.IndexOf(COLONNE_IMPORTO, e.Column.ColumnName) >= 0 AndAlso Not bInCalcoloPromo AndAlso e.Row.RowState <> DataRowState.Detached Then
            bInCompilaRiga = True
            Try
                CalcolaRiga(e.Row)
            Finally
                bInCompilaRiga = False
            End Try
            CalcolaTotali()
            ' A quantity on a line already confirmed: its promotions again (M x N, minimum value).
            If e.Column.ColumnName = "ec_quant" AndAlso NTSCStr(e.Row!ec_codart) <> "" AndAlso NTSCStr(e.Row!xxo_bnew) <> "S" Then CalcolaPromozioni()
        End If
        If e.Column.ColumnName <> "ec_codart" Then Return
        If drArticoloRifiutato Is e.Row Then
            drArticoloRifiutato = Nothing
            If e.Row.RowState <> DataRowState.Detached Then e.Row.Delete()
            Return
        End If
        If drArticoloAccettato IsNot e.Row Then Return
        drArticoloAccettato = Nothing
        Dim drA As DataRow = ArticoloValido(NTSCStr(e.Row!ec_codart))
        If drA Is Nothing Then Return
        If NTSCInt(e.Row!ec_riga) = 0 Then e.Row!ec_riga = ProssimaRiga()
        CompilaRigaDaArticolo(e.Row, drA, If(NTSCDec(e.Row!ec_quant) = 0, 1D, NTSCDec(e.Row!ec_quant)))
        bHasChanges = True
        If e.Row.RowState <> DataRowState.Detached Then CalcolaTotali()
    End Sub

    Protected Function ProssimaRiga() As Integer
        Dim n As Integer = 0
        For Each dr As DataRow In dttEc.Rows
            If dr.RowState = DataRowState.Deleted Then Continue For
            If NTSCInt(dr!ec_riga) > n Then n = NTSCInt(dr!ec_riga)
        Next
        Return n + 1
    End Function

    ''' <summary>
    ''' The amounts of a line: the net value (quantity x price less the discounts in cascade and
    ''' the discount in value) and the value with VAT; with VAT-inclusive prices (et_scorpo S) the
    ''' price with VAT leads and the net value is taken out of it.
    ''' </summary>
    Public Overridable Sub CalcolaRiga(ByVal dr As DataRow)
        If NTSCStr(dr!ec_tiporiga) = "S" Then Return
        Dim dSconti As Decimal = 1D
        For i As Integer = 1 To 6
            dSconti *= (1D - NTSCDec(dr("ec_scont" & i)) / 100D)
        Next
        Dim dAliq As Decimal = NTSCDec(dr!xxo_aliq)
        Dim dQta As Decimal = NTSCDec(dr!ec_quant)
        Dim bScorpo As Boolean = dttEt.Rows.Count > 0 AndAlso NTSCStr(dttEt.Rows(0)!et_scorpo) = "S"
        If bScorpo AndAlso (NTSCDec(dr!ec_preziva) <> 0 OrElse NTSCDec(dr!ec_prezzo) = 0) Then
            Dim dIva As Decimal = Math.Round(dQta * NTSCDec(dr!ec_preziva) * dSconti - NTSCDec(dr!ec_scontv), 2)
            dr!xxo_valoreiva = dIva
            dr!ec_valore = Math.Round(dIva / (1D + dAliq / 100D), 2)
            dr!ec_prezzo = Math.Round(NTSCDec(dr!ec_preziva) / (1D + dAliq / 100D), 4)
        Else
            Dim dVal As Decimal = Math.Round(dQta * NTSCDec(dr!ec_prezzo) * dSconti - NTSCDec(dr!ec_scontv), 2)
            dr!ec_valore = dVal
            dr!xxo_valoreiva = Math.Round(dVal * (1D + dAliq / 100D), 2)
            dr!ec_preziva = Math.Round(NTSCDec(dr!ec_prezzo) * (1D + dAliq / 100D), 4)
        End If
        dr!xxo_prznet = If(dQta = 0, 0D, Math.Round(NTSCDec(dr!ec_valore) / dQta, 4))
    End Sub

    ''' <summary>
    ''' Confirms the line being edited (bDelete: a line the grid has already removed, drCur the one now current) at
    ''' position nPos of the lines: its amounts and the order's totals are computed again.
    ''' </summary>
    Public Overridable Function RecordSalva(ByVal nPos As Integer, ByVal bDelete As Boolean, ByVal drCur As DataRow) As Boolean
        Try
            If Not bDelete Then
                For Each dr As DataRow In dttEc.Rows
                    If dr.RowState = DataRowState.Added OrElse dr.RowState = DataRowState.Modified Then CalcolaRiga(dr)
                Next
                If drCur IsNot Nothing AndAlso drCur.RowState <> DataRowState.Deleted AndAlso drCur.RowState <> DataRowState.Detached Then CalcolaRiga(drCur)
            End If
            bHasChanges = True
            CalcolaTotali()
            ' Prices hidden for the operator (RetailBloccoVisPrezzi): the screen hides them again, the line's with them.
            If bBloccoVisPrezzi Then ThrowRemoteEvent(New NTSEventArgs("BLCVISPRZ", ""))
            ' A new line confirmed with its article (xxo_bnew S): the screen opens its detail and applies the
            ' promotions (MODINSART), unless it is the screen's own new line (bNonValidare) or the detail is open.
            If Not bDelete AndAlso drCur IsNot Nothing AndAlso drCur.RowState <> DataRowState.Deleted AndAlso drCur.RowState <> DataRowState.Detached AndAlso _
               NTSCStr(drCur!xxo_bnew) = "S" AndAlso NTSCStr(drCur!ec_codart) <> "" AndAlso Not bNonValidare AndAlso Not bInDettaglioArticolo Then
                drCur!xxo_bnew = "N"
                ThrowRemoteEvent(New NTSEventArgs("MODINSART", ""))
            End If
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Undoes the changes of the line at position nPos of the lines seen through strFiltro.</summary>
    Public Overridable Function RecordRipristina(ByVal nPos As Integer, ByVal strFiltro As String) As Boolean
        Try
            Dim dv As New DataView(dttEc, NTSCStr(strFiltro), "", DataViewRowState.CurrentRows)
            If nPos < 0 OrElse nPos >= dv.Count Then Return False
            dv(nPos).Row.RejectChanges()
            CalcolaTotali()
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Checks line nRow before saving: an article line needs a quantity, a line in a document an article or a description.</summary>
    Public Overridable Function CorpoTestPreSalva(ByVal dtt As DataTable, ByVal nRow As Integer) As Boolean
        Try
            Dim dr As DataRow = dtt.Rows(nRow)
            If dr.RowState = DataRowState.Deleted OrElse NTSCStr(dr!ec_tiporiga) = "S" Then Return True
            If NTSCStr(dr!ec_codart).Trim = "" AndAlso NTSCStr(dr!ec_descr).Trim = "" Then
                Messaggio(oApp.Tr(Me, 130100000000020105, "Riga |" & NTSCStr(dr!ec_riga) & "|: indicare l'articolo."))
                Return False
            End If
            If NTSCStr(dr!ec_codart).Trim <> "" AndAlso NTSCDec(dr!ec_quant) = 0 Then
                Messaggio(oApp.Tr(Me, 130100000000020106, "Riga |" & NTSCStr(dr!ec_riga) & "|: quantità a zero."))
                Return False
            End If
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>A subtotal line: the VAT-inclusive value of the lines since the previous subtotal.</summary>
    Public Overridable Function Subtotale() As Boolean
        Try
            Dim dTot As Decimal = 0
            For Each dr As DataRow In dttEc.Rows
                If dr.RowState = DataRowState.Deleted Then Continue For
                If NTSCStr(dr!ec_tiporiga) = "S" Then dTot = 0 : Continue For
                dTot += NTSCDec(dr!xxo_valoreiva)
            Next
            Dim drS As DataRow = dttEc.NewRow
            drS!ec_riga = ProssimaRiga()
            drS!ec_tiporiga = "S"
            drS!ec_descr = oApp.Tr(Me, 130100000000020107, "SUBTOTALE")
            drS!xxo_valoreiva = dTot
            dttEc.Rows.Add(drS)
            ' The screen lists it with the promotions (AGGIPROMO).
            ThrowRemoteEvent(New NTSEventArgs("AGGIPROMO", ""))
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Removes the subtotal lines after line nRiga (index of the lines), which no longer hold once a line above changes.</summary>
    Public Overridable Sub CancellaSubTotale(ByVal nRiga As Integer)
        Dim lst As New List(Of DataRow)
        For i As Integer = Math.Max(0, nRiga) To dttEc.Rows.Count - 1
            Dim dr As DataRow = dttEc.Rows(i)
            If dr.RowState <> DataRowState.Deleted AndAlso NTSCStr(dr!ec_tiporiga) = "S" Then lst.Add(dr)
        Next
        For Each dr As DataRow In lst
            dr.Delete()
        Next
    End Sub
#End Region

#Region " Totali "
    ''' <summary>
    ''' The totals of the order: taxable and VAT by VAT code (et_codiva_N, et_imponib_N,
    ''' et_imposta_N), total taxable and VAT, document total less the rounding off (et_abbuono),
    ''' the amount to pay and the change, the quantities sold and returned.
    ''' </summary>
    Public Overridable Function CalcolaTotali() As Boolean
        Try
            If dttEt.Rows.Count = 0 Then Return True
            Dim drE As DataRow = dttEt.Rows(0)
            Dim dicImp As New SortedDictionary(Of Integer, Decimal())
            Dim dQta As Decimal = 0, dResi As Decimal = 0
            For Each dr As DataRow In dttEc.Rows
                If dr.RowState = DataRowState.Deleted OrElse NTSCStr(dr!ec_tiporiga) = "S" Then Continue For
                Dim nIva As Integer = NTSCInt(dr!ec_codiva)
                If Not dicImp.ContainsKey(nIva) Then dicImp(nIva) = New Decimal() {0D, 0D}
                dicImp(nIva)(0) += NTSCDec(dr!ec_valore)
                dicImp(nIva)(1) += NTSCDec(dr!xxo_valoreiva) - NTSCDec(dr!ec_valore)
                If NTSCDec(dr!ec_quant) >= 0 Then dQta += NTSCDec(dr!ec_quant) Else dResi -= NTSCDec(dr!ec_quant)
            Next
            Dim dImpon As Decimal = 0, dIva As Decimal = 0, n As Integer = 0
            For i As Integer = 1 To 8
                drE("et_codiva_" & i) = 0 : drE("et_imponib_" & i) = 0D : drE("et_imposta_" & i) = 0D
            Next
            For Each kv As KeyValuePair(Of Integer, Decimal()) In dicImp
                n += 1
                If n <= 8 Then
                    drE("et_codiva_" & n) = kv.Key
                    drE("et_imponib_" & n) = kv.Value(0)
                    drE("et_imposta_" & n) = kv.Value(1)
                End If
                dImpon += kv.Value(0)
                dIva += kv.Value(1)
            Next
            drE!xx_totimpon = dImpon
            drE!xx_totiva = dIva
            drE!et_totdoc = dImpon + dIva - NTSCDec(drE!et_abbuono)
            drE!xx_dapagare = NTSCDec(drE!et_totdoc)
            Dim dPagato As Decimal = NTSCDec(drE!et_pagato) + NTSCDec(drE!et_pagato2)
            ' Negative: what is still to pay.
            drE!et_resto = dPagato - NTSCDec(drE!et_totdoc)
            drE!xx_calcqtatot = dQta
            drE!xx_calcresitot = dResi
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>
    ''' The totals (CalcolaTotali) handed out as the accounting summary: VAT codes, taxable and VAT
    ''' of the order in oTestata, and the ledger accounts of the lines (ec_controp) with their
    ''' values in dttEtc (tm_ccontr_N, tm_impcont_N, N 1 to 20).
    ''' </summary>
    Public Overridable Function CalcolaTotali(ByRef oTestata As CLELBMENU.OutTestata) As Boolean
        If Not CalcolaTotali() Then Return False
        Try
            If oTestata Is Nothing Then oTestata = New CLELBMENU.OutTestata
            Dim drE As DataRow = dttEt.Rows(0)
            For i As Integer = 1 To 8
                oTestata.nCodiva(i - 1) = NTSCInt(drE("et_codiva_" & i))
                oTestata.dImponib(i - 1) = NTSCDec(drE("et_imponib_" & i))
                oTestata.dImposta(i - 1) = NTSCDec(drE("et_imposta_" & i))
            Next
            If dttEtc.Rows.Count = 0 Then dttEtc.Rows.Add(dttEtc.NewRow)
            Dim drC As DataRow = dttEtc.Rows(0)
            For i As Integer = 1 To 20
                drC("tm_ccontr_" & i) = 0
                drC("tm_impcont_" & i) = 0D
            Next
            Dim dicC As New SortedDictionary(Of Integer, Decimal)
            Dim dRighe As Decimal = 0
            For Each dr As DataRow In dttEc.Rows
                If dr.RowState = DataRowState.Deleted OrElse NTSCStr(dr!ec_tiporiga) = "S" Then Continue For
                Dim nC As Integer = NTSCInt(dr!ec_controp)
                If Not dicC.ContainsKey(nC) Then dicC(nC) = 0D
                dicC(nC) += NTSCDec(dr!ec_valore)
                dRighe += NTSCDec(dr!ec_valore)
            Next
            Dim n As Integer = 0
            For Each kv As KeyValuePair(Of Integer, Decimal) In dicC
                n += 1
                If n > 20 Then Exit For
                drC("tm_ccontr_" & n) = kv.Key
                drC("tm_impcont_" & n) = kv.Value
                oTestata.nCcontr(n - 1) = kv.Key
                oTestata.dImpocont(n - 1) = kv.Value
            Next
            oTestata.dTotimpocontr = dRighe
            oTestata.dTotimporighe = dRighe
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Brings the document total to dTotale through the rounding off (et_abbuono).</summary>
    Public Overridable Function RettificaTotdoc(ByVal dTotale As Decimal) As Boolean
        Try
            Dim drE As DataRow = dttEt.Rows(0)
            drE!et_abbuono = 0D
            CalcolaTotali()
            drE!et_abbuono = NTSCDec(drE!et_totdoc) - dTotale
            CalcolaTotali()
            bHasChanges = True
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>The first cash payment code (TABPAGA tb_tipincecr C, cash at the till), else the order's payment.</summary>
    Public Overridable Function GetPagamentoContanti() As Integer
        Try
            Dim dtt As DataTable = oCldGsre.LeggiPagamentiContanti(strDittaCorrente)
            If dtt.Rows.Count > 0 Then Return NTSCInt(dtt.Rows(0)!tb_codpaga)
            Return NTSCInt(dttEt.Rows(0)!et_codpaga)
        Catch ex As Exception
            Errore(ex)
            Return 0
        End Try
    End Function
#End Region

#Region " Pagamenti "
    ''' <summary>A payment or the second payment's currency changed (FRMREPAGA's choice): what it brings, and the totals' payment buttons told (AGGCODPAG); an amount paid or the customer changed: below.</summary>
    Protected Overridable Sub AfterColUpdate_TESTA(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            Select Case e.Column.ColumnName
                Case "et_pagato", "et_pagato2"
                    ' An amount paid: the change again, and the totals told (AGGRESTO:); not for a head
                    ' being filled (new order, reopened document), which its caller completes.
                    If e.Row.RowState = DataRowState.Detached Then Return
                    CalcolaTotali()
                    ThrowRemoteEvent(New NTSEventArgs("AGGRESTO:", ""))
                    Return
                Case "et_conto"
                    ' Another customer: loaded, and the screen told (DESCRCLIE).
                    If e.Row.RowState = DataRowState.Detached Then Return
                    ' A card typed in the customer's box (lTesseraTmp) is the sale's: its button and its promotions (TESSERACL, CalcolaPromozioni).
                    Dim bTessera As Boolean = lTesseraTmp <> 0
                    If bTessera Then lTessera = lTesseraTmp : lTesseraTmp = 0
                    If dttClie IsNot Nothing AndAlso dttClie.Rows.Count > 0 AndAlso NTSCInt(dttClie.Rows(0)!an_conto) = NTSCInt(e.Row!et_conto) Then
                        If bTessera Then ThrowRemoteEvent(New NTSEventArgs("TESSERACL", "")) : CalcolaPromozioni(True)
                        Return
                    End If
                    ' A code that is no customer/supplier of the company is refused, as the documents refuse it: the customer before stays.
                    Dim dtt As DataTable = Nothing
                    If NTSCInt(e.Row!et_conto) <> 0 AndAlso (Not ocldBase.ValCodiceDb(NTSCInt(e.Row!et_conto).ToString, strDittaCorrente, "ANAGRACF", "N", "", dtt) OrElse dtt.Rows.Count = 0) Then
                        Messaggio(oApp.Tr(Me, 130100000000020112, "Codice conto |" & NTSCInt(e.Row!et_conto).ToString & "| inesistente o non cliente/fornitore."))
                        e.Row!et_conto = dttClie.Rows(0)!an_conto
                        Return
                    End If
                    CaricaCliente(NTSCInt(e.Row!et_conto))
                    ThrowRemoteEvent(New NTSEventArgs("DESCRCLIE", ""))
                    If bTessera Then ThrowRemoteEvent(New NTSEventArgs("TESSERACL", "")) : CalcolaPromozioni(True)
                    Return
            End Select
            If e.Column.ColumnName <> "et_codpaga" AndAlso e.Column.ColumnName <> "et_codpaga2" AndAlso e.Column.ColumnName <> "et_pagato2valu" Then Return
            LeggiPagamento(e.Row, e.Column.ColumnName)
            ThrowRemoteEvent(New NTSEventArgs("AGGCODPAG", ""))
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    ''' <summary>The head dr's payments and currency as LeggiPagamento reads them.</summary>
    Protected Sub PagamentiTesta(ByVal dr As DataRow)
        For Each strCol As String In {"et_codpaga", "et_codpaga2", "et_pagato2valu"}
            LeggiPagamento(dr, strCol)
        Next
    End Sub

    '''<summary>
    ''' Column strCol of head dr: of a payment (TABPAGA), its description (xx_codpaga, xx_codpaga2) and
    ''' row (dttPaga1, dttPaga2; Nothing without one), for the first whether it is a bank receipt
    ''' (tb_tippaga 2, bPaga1Riba); of the currency (TABVALU), its description (xx_pagato2valu).
    '''</summary>
    Protected Overridable Sub LeggiPagamento(ByVal dr As DataRow, ByVal strCol As String)
        Dim strDescr As String = "", dtt As DataTable = Nothing
        ocldBase.ValCodiceDb(NTSCInt(dr(strCol)).ToString, strDittaCorrente, If(strCol = "et_pagato2valu", "TABVALU", "TABPAGA"), "N", strDescr, dtt)
        Select Case strCol
            Case "et_codpaga"
                dr!xx_codpaga = strDescr
                dttPaga1 = If(dtt.Rows.Count > 0, dtt, Nothing)
                bPaga1Riba = dtt.Rows.Count > 0 AndAlso NTSCInt(dtt.Rows(0)!tb_tippaga) = 2
            Case "et_codpaga2"
                dr!xx_codpaga2 = strDescr
                dttPaga2 = If(dtt.Rows.Count > 0, dtt, Nothing)
            Case Else
                dr!xx_pagato2valu = strDescr
        End Select
    End Sub
#End Region

#Region " Salva / cancella / genera "
    ''' <summary>
    ''' Saves the order ticket (TESTCOM and its lines MOVCOM), replacing the saved one; strTipork N
    ''' (new) or U (update) as the screen passes it.
    ''' </summary>
    Public Overridable Function SalvaComanda(ByVal strTipork As String) As Boolean
        Try
            If dttEt.Rows.Count = 0 Then Return False
            If dttStrTestcom Is Nothing Then dttStrTestcom = oCldGsre.StrutturaTabella("testcom")
            If dttStrMovcom Is Nothing Then dttStrMovcom = oCldGsre.StrutturaTabella("movcom")
            Dim drE As DataRow = dttEt.Rows(0)
            Dim lNumCom As Integer = NTSCInt(drE!et_numcom)
            If strTipork = "N" AndAlso oCldGsre.LeggiTestCom(strDittaCorrente, lNumCom).Rows.Count > 0 Then
                ' Another cash point took the number meanwhile: the order gets the next one.
                lNumCom = oCldGsre.ProssimoNumCom(strDittaCorrente)
                drE!et_numcom = lNumCom
            End If
            Dim lst As New List(Of Dictionary(Of String, Object))
            For Each dr As DataRow In dttEc.Rows
                If dr.RowState = DataRowState.Deleted Then Continue For
                Dim d As Dictionary(Of String, Object) = VersoDb(dr, "ec_", dttStrMovcom, "mc_")
                d("mc_numcom") = Convert.ChangeType(lNumCom, dttStrMovcom.Columns("mc_numcom").DataType)
                lst.Add(d)
            Next
            If Not oCldGsre.SalvaComanda(strDittaCorrente, lNumCom, VersoDb(drE, "et_", dttStrTestcom, "tc_"), lst) Then Return False
            dttEt.AcceptChanges()
            dttEc.AcceptChanges()
            bNew = False
            bHasChanges = False
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Removes the saved order (a new one has nothing saved).</summary>
    Public Overridable Function CancellaComanda() As Boolean
        Try
            If strTipo <> "C" Then
                Messaggio(oApp.Tr(Me, 130100000000020108, "Si possono cancellare solo le comande."))
                Return False
            End If
            If Not bNew Then oCldGsre.CancellaComanda(strDittaCorrente, NTSCInt(dttEt.Rows(0)!et_numcom))
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>
    ''' Makes the order the document of its type (et_tipork, et_anno, et_serie) through the
    ''' documents entity (CLEVEBOLL on CLEMGDOCU), as the documents screen makes one: the number
    ''' from the document numbering (tabnuma), the head from the order (customer, bill type and its
    ''' causal, payment, warehouse, price list), each line added and saved by the entity (its stock
    ''' and progressives move on saving), then the entity's checks and saving. The order leaves the
    ''' open ones; the payment goes to the cash movements (MOVCASSA). bModifica: the document
    ''' opened is written again (the old one deleted, the new one with its number).
    ''' </summary>
    Public Overridable Function GeneraDocumento(ByVal bModifica As Boolean) As Boolean
        Try
            Dim drE As DataRow = dttEt.Rows(0)
            Dim nRighe As Integer = dttEc.Select("ec_tiporiga <> 'S'").Length
            If nRighe = 0 Then
                Messaggio(oApp.Tr(Me, 130100000000020109, "Il documento non ha righe."))
                Return False
            End If
            For i As Integer = 0 To dttEc.Rows.Count - 1
                If Not CorpoTestPreSalva(dttEc, i) Then Return False
            Next
            CalcolaTotali()
            If Not EntityDocumenti() Then Return False
            Dim strTipork As String = NTSCStr(drE!et_tipork).Trim
            Dim nAnno As Integer = NTSCInt(drE!et_anno)
            Dim strSerie As String = NTSCStr(drE!et_serie)
            Dim lNumdoc As Integer = If(bModifica, NTSCInt(drE!et_numdoc), 0)
            Dim ds As New DataSet
            If lNumdoc <> 0 Then
                If Not oCleBoll.ApriDoc(strDittaCorrente, False, strTipork, nAnno, strSerie, lNumdoc, ds) OrElse Not oCleBoll.ApriDocumento(ds) Then Return False
                If Not oCleBoll.SalvaDocumento("D") Then Return False
                ds = New DataSet
            End If
            If Not oCleBoll.ApriDoc(strDittaCorrente, True, strTipork, 0, " ", 0, ds) Then Return False
            oCleBoll.ResetVar()
            oCleBoll.strProgChiamante = "BEREGSRE"
            If lNumdoc = 0 Then lNumdoc = oCleBoll.LegNuma(strTipork, strSerie, nAnno)
            If Not oCleBoll.NuovoDocumento(strDittaCorrente, strTipork, nAnno, strSerie, lNumdoc) Then Return False
            oCleBoll.bInNuovoDocSilent = True
            oCleBoll.bDisabilitaMsgPrezzoZero = True
            oCleBoll.bDisabilitaMsgQuantZero = True
            ' The head: the order's columns the document has.
            Dim drT As DataRow = oCleBoll.dttET.Rows(0)
            For Each strCol As String In {"conto", "coddest", "tipobf", "codpaga", "magaz", "commeca", "subcommeca", "codagen", "codagen2", "datdoc", "codrepc", "opnome", "numsco", "abbuono"}
                If Not oCleBoll.dttET.Columns.Contains("et_" & strCol) OrElse IsDBNull(drE("et_" & strCol)) Then Continue For
                If NTSCStr(drE("et_" & strCol)).Trim = "" OrElse NTSCStr(drE("et_" & strCol)) = "0" Then Continue For
                drT("et_" & strCol) = drE("et_" & strCol)
            Next
            ' The stock causal (and the warehouse, when the order has none) of the bill type.
            If NTSCInt(drT!et_tipobf) <> 0 AndAlso NTSCInt(drT!et_causale) = 0 Then
                Dim dttTpbf As DataTable = ocldBase.OpenRecordsetPar("SELECT tb_tcaumag, tb_tmagazz FROM tabtpbf WHERE codditt = @p0 AND tb_codtpbf = @p1", _
                                                                     CLE__APP.DBTIPO.DBAZI, strDittaCorrente, NTSCInt(drT!et_tipobf))
                If dttTpbf.Rows.Count > 0 Then
                    drT!et_causale = NTSCInt(dttTpbf.Rows(0)!tb_tcaumag)
                    If NTSCInt(drT!et_magaz) = 0 Then drT!et_magaz = NTSCInt(dttTpbf.Rows(0)!tb_tmagazz)
                End If
            End If
            ' The lines, at their net prices and discounts.
            For Each dr As DataRow In dttEc.Rows
                If dr.RowState = DataRowState.Deleted OrElse NTSCStr(dr!ec_tiporiga) = "S" Then Continue For
                If Not oCleBoll.AggiungiRigaCorpo(True, NTSCStr(dr!ec_codart), NTSCInt(dr!ec_fase), 0, 0, NTSCInt(dr!ec_magaz)) Then Return False
                Dim n As Integer = oCleBoll.dttEC.Rows.Count - 1
                Dim drC As DataRow = oCleBoll.dttEC.Rows(n)
                For Each strCol As String In {"magaz", "descr", "desint", "unmis", "codiva", "controp", "quant", "prezzo", "scont1", "scont2", "scont3", "scont4", "scont5", "scont6", "scontv", "lotto", "matric", "note", "commeca"}
                    If Not oCleBoll.dttEC.Columns.Contains("ec_" & strCol) OrElse IsDBNull(dr("ec_" & strCol)) Then Continue For
                    If strCol <> "quant" AndAlso strCol <> "prezzo" AndAlso (NTSCStr(dr("ec_" & strCol)).Trim = "" OrElse NTSCStr(dr("ec_" & strCol)) = "0") Then Continue For
                    drC("ec_" & strCol) = dr("ec_" & strCol)
                Next
                If Not oCleBoll.RecordSalva(n, False, Nothing) Then Return False
            Next
            If Not oCleBoll.SalvaDocumento("N") Then Return False
            Return DocumentoScritto(bModifica)
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>What follows the sale's document once the documents entity wrote it: its number on the sale, the order closed, the card's points, the return practice and the cash movement.</summary>
    Public Overridable Function DocumentoScritto(ByVal bModifica As Boolean) As Boolean
        Try
            Dim drE As DataRow = dttEt.Rows(0)
            Dim drT As DataRow = oCleBoll.dttET.Rows(0)
            Dim strTipork As String = NTSCStr(drT!et_tipork).Trim
            Dim nAnno As Integer = NTSCInt(drT!et_anno)
            Dim strSerie As String = NTSCStr(drT!et_serie)
            Dim lNumdoc As Integer = NTSCInt(drT!et_numdoc)
            drE!et_numdoc = lNumdoc
            If IsDBNull(drE!et_datdoc) Then drE!et_datdoc = Date.Today
            ' The order became the document: it leaves the open orders.
            If strTipo = "C" AndAlso Not bNew Then oCldGsre.CancellaComanda(strDittaCorrente, NTSCInt(drE!et_numcom))
            If Not bModifica Then ScriviPuntiDocumento(strTipork, nAnno, strSerie, lNumdoc)
            ' The return practice of the order goes with the document's key.
            Dim dttPr As DataTable = dsShared.Tables("REPRATRESI")
            If dttPr.Rows.Count > 0 AndAlso dttPr.Rows(0).RowState <> DataRowState.Deleted Then
                Dim drP As DataRow = dttPr.Rows(0)
                drP!codditt = strDittaCorrente : drP!pr_tipork = strTipork : drP!pr_anno = nAnno : drP!pr_serie = strSerie : drP!pr_numdoc = lNumdoc
                Dim dP As New Dictionary(Of String, Object)
                For Each col As DataColumn In dttPr.Columns
                    dP(col.ColumnName) = drP(col)
                Next
                oCldGsre.Inserisci("repratresi", dP)
                dttPr.AcceptChanges()
            End If
            ' The payment into the cash movements of this cash point (causale A, cash collected).
            Dim dIncasso As Decimal = NTSCDec(drE!et_pagato) + NTSCDec(drE!et_pagato2) - Math.Max(NTSCDec(drE!et_resto), 0D)
            If dIncasso <> 0 Then
                Dim dM As New Dictionary(Of String, Object)
                dM("codditt") = strDittaCorrente
                dM("mc_progr") = oCldGsre.ProssimoProgrCassa(strDittaCorrente)
                dM("mc_causale") = "A"
                dM("mc_codrepc") = NTSCStr(drE!et_codrepc)
                dM("mc_datmov") = Date.Today
                dM("mc_datreg") = Date.Now
                dM("mc_importo") = dIncasso
                dM("mc_conto") = NTSCInt(drE!et_conto)
                dM("mc_codpaga") = NTSCInt(drE!et_codpaga)
                dM("mc_opnome") = NTSCStr(drE!et_opnome)
                dM("mc_note") = strTipork & "/" & nAnno & "/" & strSerie & "/" & lNumdoc
                oCldGsre.ScriviMovCassa(dM)
            End If
            dttEt.AcceptChanges()
            dttEc.AcceptChanges()
            bNew = False
            bHasChanges = False
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function
    Public oCleBoll As CLEVEBOLL = Nothing

    ''' <summary>The documents entity (BEVEBOLL) the sale's documents are made by, its messages this entity's.</summary>
    Protected Overridable Function EntityDocumenti() As Boolean
        If oCleBoll IsNot Nothing Then Return True
        Dim obj As Object = Nothing, strErr As String = ""
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEREGSRE", "BEVEBOLL", obj, strErr, False, "", "") Then
            Messaggio(oApp.Tr(Me, 130100000000020111, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
            Return False
        End If
        Dim oBoll As CLEVEBOLL = CType(obj, CLEVEBOLL)
        AddHandler oBoll.RemoteEvent, AddressOf GestisciEventiEntityBoll
        If Not oBoll.Init(oApp, oScript, oCleLbmenu, "", False, "", "") Then Return False
        oBoll.strDittaCorrente = strDittaCorrente
        If Not oBoll.InitExt() Then Return False
        oCleBoll = oBoll
        Return True
    End Function

    Protected Overridable Sub GestisciEventiEntityBoll(ByVal sender As Object, ByRef e As NTSEventArgs)
        ThrowRemoteEvent(e)
    End Sub
#End Region

#Region " Ricerche "
    ''' <summary>
    ''' The orders and documents that match (customer, dates, year, series, number, the kinds
    ''' ticked, this operator, this cash point) into dttZoom with et_* columns; False with a
    ''' message when nothing matches.
    ''' </summary>
    Public Overridable Function CercaDoc(ByVal lConto As Integer, ByVal dtDa As Date, ByVal dtA As Date, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, _
                                         ByVal bBollaMov As Boolean, ByVal bComanda As Boolean, ByVal bCorrispettivo As Boolean, ByVal bDDT As Boolean, ByVal bFattRicFis As Boolean, _
                                         ByVal bFattura As Boolean, ByVal bImpClie As Boolean, ByVal bNotaAcc As Boolean, ByVal bPreventivo As Boolean, ByVal bRicFisc As Boolean, _
                                         ByVal bOperatCorr As Boolean, ByVal bQuestoPc As Boolean, ByVal lNumSco As Integer, ByRef dttZoom As DataTable) As Boolean
        Try
            If dtDa = Date.MinValue OrElse dtDa.Year < 1900 Then dtDa = New Date(1900, 1, 1)
            If dtA = Date.MinValue OrElse dtA.Year < 1900 Then dtA = New Date(2099, 12, 31)
            Dim strTipi As String = ""
            If bBollaMov Then strTipi &= "Z"
            If bCorrispettivo Then strTipi &= "C"
            If bDDT Then strTipi &= "B"
            If bFattRicFis Then strTipi &= "F"
            If bFattura Then strTipi &= "A"
            If bImpClie Then strTipi &= "R"
            If bNotaAcc Then strTipi &= "N"
            If bPreventivo Then strTipi &= "Q"
            If bRicFisc Then strTipi &= "T"
            dttZoom = New DataTable
            ' et_numcom: the order's number, or the document's (FRMREAPRI opens the one picked by it);
            ' xx_conto: the customer's name; xx_codrepc: the cash point's; et_datcom: the order's or the document's date.
            AggiungiColonne(dttZoom, {"et_tipork", "et_serie", "xx_conto", "et_opnome", "et_codrepc", "xx_codrepc", "et_flevas", "et_andescr1", "et_andescr2"}, {"et_anno", "et_numcom", "et_conto", "et_numsco"}, {"et_totdoc", "et_orasco"}, {"et_datcom", "et_datsco"})
            Dim strOp As String = If(strOperatore <> "", strOperatore, oApp.User.Nome)
            Dim strPc As String = If(dttPC.Rows.Count > 0, NTSCStr(dttPC.Rows(0)!tb_codrepc), strNomePc)
            If bComanda Then
                For Each dr As DataRow In oCldGsre.CercaComande(strDittaCorrente, lConto, dtDa, dtA, "").Rows
                    If lNum <> 0 AndAlso NTSCInt(dr!tc_numcom) <> lNum Then Continue For
                    If bOperatCorr AndAlso NTSCStr(dr!tc_opnome) <> strOp Then Continue For
                    If bQuestoPc AndAlso NTSCStr(dr!tc_codrepc) <> strPc Then Continue For
                    If lNumSco <> 0 AndAlso NTSCInt(dr!tc_numsco) <> lNumSco Then Continue For
                    dttZoom.Rows.Add(" ", "", NTSCStr(dr!an_descr1), NTSCStr(dr!tc_opnome), NTSCStr(dr!tc_codrepc), NTSCStr(dr!tb_desrepc), NTSCStr(dr!tc_flevas), NTSCStr(dr!tc_andescr1), NTSCStr(dr!tc_andescr2), _
                                     0, NTSCInt(dr!tc_numcom), NTSCInt(dr!tc_conto), NTSCInt(dr!tc_numsco), NTSCDec(dr!tc_totdoc), NTSCDec(dr!tc_orasco), dr!tc_datcom, dr!tc_datsco)
                Next
            End If
            For Each c As Char In strTipi
                For Each dr As DataRow In oCldGsre.CercaDoc(strDittaCorrente, lConto, dtDa, dtA, c.ToString, lNumSco).Rows
                    If nAnno <> 0 AndAlso NTSCInt(dr!tm_anno) <> nAnno Then Continue For
                    If strSerie.Trim <> "" AndAlso NTSCStr(dr!tm_serie) <> strSerie Then Continue For
                    If lNum <> 0 AndAlso NTSCInt(dr!tm_numdoc) <> lNum Then Continue For
                    If bOperatCorr AndAlso NTSCStr(dr!tm_opnome) <> strOp Then Continue For
                    If bQuestoPc AndAlso NTSCStr(dr!tm_codrepc) <> strPc Then Continue For
                    dttZoom.Rows.Add(NTSCStr(dr!tm_tipork), NTSCStr(dr!tm_serie), NTSCStr(dr!an_descr1), NTSCStr(dr!tm_opnome), NTSCStr(dr!tm_codrepc), NTSCStr(dr!tb_desrepc), NTSCStr(dr!tm_flevas), NTSCStr(dr!tm_andescr1), NTSCStr(dr!tm_andescr2), _
                                     NTSCInt(dr!tm_anno), NTSCInt(dr!tm_numdoc), NTSCInt(dr!tm_conto), NTSCInt(dr!tm_numsco), NTSCDec(dr!tm_totdoc), 0D, dr!tm_datdoc, DBNull.Value)
                Next
            Next
            If dttZoom.Rows.Count = 0 Then
                Messaggio(oApp.Tr(Me, 130100000000020110, "Nessun documento trovato."))
                Return False
            End If
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function
#End Region
End Class
