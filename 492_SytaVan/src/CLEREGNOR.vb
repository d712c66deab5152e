''' <summary>
''' Entity of the restocking of the shops, FRMREGNOR with its dialog FRMREDATI (library BEREGNOR):
''' which articles the shops' warehouses need again (what was sold in a period, or what brings the
''' stock back to the minimum), and the orders that restock them (supplier orders, their proposals,
''' or transfer commitments from the head office warehouse). Data class CLDREGNOR (493).
''' </summary>
Public Class CLEREGNOR
    Inherits CLERECORE

    Public oCldGnor As CLDREGNOR

    ''' <summary>The company works with sizes (TCO): the form sets it from the company's modules.</summary>
    Public bModTco As Boolean = False
    ''' <summary>The job the orders are booked to (the option CommessaPredefinita).</summary>
    Public lCommessa As Integer = 0
    ''' <summary>The articles picked in the article zoom: codes, comma separated, quoted or not.</summary>
    Public strWhere As String = ""

    ''' <summary>What the dialog FRMREDATI is asked for: X transfer commitments, O supplier orders.</summary>
    Public strDatiTipo As String = ""
    ''' <summary>The dialog was left without confirming: nothing is generated.</summary>
    Public bDatiAnnullato As Boolean = True
    Public nDatiAnno As Integer = 0
    Public strDatiSerie As String = " "
    Public lDatiNumord As Integer = 0
    ''' <summary>The number is the one proposed by the numbering, whose counter then moves on.</summary>
    Public bDatiNumProposto As Boolean = False
    Public strDatiDatord As String = ""
    Public nDatiTipoBF As Integer = 0
    Public nDatiAnnoTCO As Integer = 0
    Public nDatiCodstag As Integer = 0

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                   ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDREGNOR"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        oCldGnor = CType(ocldBase, CLDREGNOR)
        Return True
    End Function

    ''' <summary>The article codes of strWhere.</summary>
    Public Overridable Function ArticoliSelezionati() As List(Of String)
        Dim lst As New List(Of String)
        For Each strArt As String In NTSCStr(strWhere).Split(","c)
            strArt = strArt.Trim.Trim("'"c).Trim
            If strArt <> "" AndAlso Not lst.Contains(strArt) Then lst.Add(strArt)
        Next
        Return lst
    End Function

    ''' <summary>
    ''' The rows to restock of the articles picked, in the warehouses of shop lNegozio (0: every
    ''' shop), into dttAsso (xx_sel S, xx_daord the quantity to order). strTipo V: what was sold
    ''' from dtDa to dtA; S: what brings the stock back to the article's minimum, the stock being
    ''' the existence (bEsistenza) or the availability (existence + ordered - committed), a negative
    ''' one counted as zero with b0Negativi. With bLotto the quantity is rounded up to the article's
    ''' order lot (ar_minord). strRiordina (S head office, F supplier) picks no rows: it tells the
    ''' generation where the goods come from. Rows with nothing to order are left out.
    ''' </summary>
    Public Overridable Function GetArticoli(ByVal lNegozio As Integer, ByVal strRiordina As String, ByVal strTipo As String, ByVal dtDa As Date, _
                                            ByVal dtA As Date, ByRef dttAsso As DataTable, ByVal bEsistenza As Boolean, ByVal bLotto As Boolean, _
                                            ByVal b0Negativi As Boolean) As Boolean
        Dim dtt As DataTable = Nothing
        Try
            Dim lstArt As List(Of String) = ArticoliSelezionati()
            If lstArt.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000024501, "Non sono stati selezionati articoli.")))
                Return False
            End If
            If dtA <= New Date(1900, 1, 1) Then dtA = New Date(2099, 12, 31)
            oCldGnor.GetArticoli(strDittaCorrente, lstArt, lNegozio, dtDa, dtA, dtt)

            dttAsso = New DataTable
            dttAsso.Columns.Add("xx_sel", GetType(String))
            For Each dtc As DataColumn In dtt.Columns
                dttAsso.Columns.Add(dtc.ColumnName, dtc.DataType)
            Next
            dttAsso.Columns.Add("xx_taglia", GetType(String))
            dttAsso.Columns.Add("xx_daord", GetType(Decimal))

            For Each dtr As DataRow In dtt.Rows
                Dim decDaord As Decimal
                If strTipo = "V" Then
                    decDaord = NTSCDec(dtr!xx_venduto)
                Else
                    Dim decScorta As Decimal = NTSCDec(dtr!xx_esist)
                    If Not bEsistenza Then decScorta += NTSCDec(dtr!xx_ordin) - NTSCDec(dtr!xx_impeg)
                    If b0Negativi AndAlso decScorta < 0 Then decScorta = 0
                    decDaord = NTSCDec(dtr!xx_scomin) - decScorta
                End If
                If bLotto AndAlso NTSCDec(dtr!xx_minord) > 0 AndAlso decDaord > 0 Then
                    decDaord = Math.Ceiling(decDaord / NTSCDec(dtr!xx_minord)) * NTSCDec(dtr!xx_minord)
                End If
                If decDaord <= 0 Then Continue For
                Dim dtrNew As DataRow = dttAsso.NewRow
                For Each dtc As DataColumn In dtt.Columns
                    dtrNew(dtc.ColumnName) = dtr(dtc.ColumnName)
                Next
                dtrNew!xx_sel = "S"
                dtrNew!xx_taglia = ""
                dtrNew!xx_daord = decDaord
                dttAsso.Rows.Add(dtrNew)
            Next
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>The next number of the orders strDatiTipo of series strSerie and year nAnno; 0 when their numbering isn't active.</summary>
    Public Overridable Function LegNuma(ByVal strSerie As String, ByVal nAnno As Integer) As Integer
        Try
            Return oCldGnor.LegNumaAttiva(strDittaCorrente, strDatiTipo, If(strSerie = "", " ", strSerie), nAnno)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return 0
        End Try
    End Function

    ''' <summary>True when the order strDatiTipo nAnno/strSerie/lNumord already exists.</summary>
    Public Overridable Function CheckEsistenzaOrdineImpegno(ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer) As Boolean
        Try
            Return oCldGnor.EsisteOrdine(strDittaCorrente, strDatiTipo, nAnno, If(strSerie = "", " ", strSerie), lNumord)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Writes the orders of the selected rows of dttAsso (xx_sel S, xx_daord above 0) with the data
    ''' of the dialog (nDatiAnno, strDatiSerie, lDatiNumord the first number, strDatiDatord, the
    ''' B/F type, the TCO year and season): strTipoOrd O (supplier order) or 1 (its proposal) one per
    ''' supplier of the articles (xx_forn), into the shop's warehouse; X (transfer commitment) one per
    ''' shop, from the head office warehouse (option BSREGNOR/OPZIONI/MagazzinoSede, 1) to the shop's.
    ''' The following orders take the next free numbers; with bDatiNumProposto the numbering's
    ''' counter moves on to the last one. Rows of an article without supplier are reported and left
    ''' out. strTipo (V/S) is how the quantities were worked out.
    ''' </summary>
    Public Overridable Function GeneraAssortimento(ByVal strTipo As String, ByVal strTipoOrd As String, ByVal dttAsso As DataTable) As Boolean
        Try
            Dim bTrasf As Boolean = (strTipoOrd = "X")
            Dim nMagSede As Integer = NTSCInt(ocldBase.GetSettingBus("BSREGNOR", "OPZIONI", ".", "MagazzinoSede", "1", " ", "1"))
            Dim dtData As Date = NTSCDate(strDatiDatord)
            If dtData <= New Date(1900, 1, 1) Then dtData = Now.Date
            Dim strSerie As String = If(NTSCStr(strDatiSerie) = "", " ", strDatiSerie)
            Dim strTipoNum As String = If(strDatiTipo = "", strTipoOrd, strDatiTipo)

            ' The rows by order: supplier (O, 1) or shop (X).
            Dim dicOrdini As New SortedDictionary(Of Integer, List(Of DataRow))
            For Each dtr As DataRow In dttAsso.Rows
                If dtr.RowState = DataRowState.Deleted Then Continue For
                If NTSCStr(dtr!xx_sel) <> "S" OrElse NTSCDec(dtr!xx_daord) <= 0 Then Continue For
                Dim lChiave As Integer = If(bTrasf, NTSCInt(dtr!xx_stab), NTSCInt(dtr!xx_forn))
                If Not bTrasf AndAlso lChiave = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000024502, "Articolo |" & NTSCStr(dtr!xx_codart) & "| senza fornitore: non riordinato.")))
                    Continue For
                End If
                If Not dicOrdini.ContainsKey(lChiave) Then dicOrdini(lChiave) = New List(Of DataRow)
                dicOrdini(lChiave).Add(dtr)
            Next
            If dicOrdini.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000024503, "Nessun articolo da riassortire.")))
                Return False
            End If

            Dim lNumord As Integer = lDatiNumord
            Dim lUltimo As Integer = 0
            For Each kv As KeyValuePair(Of Integer, List(Of DataRow)) In dicOrdini
                While oCldGnor.EsisteOrdine(strDittaCorrente, strTipoOrd, nDatiAnno, strSerie, lNumord)
                    lNumord += 1
                End While
                Dim nMagTesta As Integer = If(bTrasf, nMagSede, NTSCInt(kv.Value(0)!xx_magaz))
                Dim nMagTesta2 As Integer = If(bTrasf, NTSCInt(kv.Value(0)!xx_magaz), 0)
                oCldGnor.ScriviTestata(strDittaCorrente, strTipoOrd, nDatiAnno, strSerie, lNumord, If(bTrasf, 0, kv.Key), dtData, nMagTesta, nMagTesta2, _
                                       nDatiTipoBF, nDatiAnnoTCO, nDatiCodstag, lCommessa, oApp.User.Nome)
                Dim nRiga As Integer = 0
                For Each dtr As DataRow In kv.Value
                    nRiga += 1
                    If bTrasf Then
                        oCldGnor.ScriviRiga(strDittaCorrente, strTipoOrd, nDatiAnno, strSerie, lNumord, nRiga, NTSCStr(dtr!xx_codart), NTSCStr(dtr!xx_desart), _
                                            NTSCInt(dtr!xx_fase), nMagSede, NTSCInt(dtr!xx_magaz), NTSCDec(dtr!xx_daord), dtData, lCommessa)
                    Else
                        oCldGnor.ScriviRiga(strDittaCorrente, strTipoOrd, nDatiAnno, strSerie, lNumord, nRiga, NTSCStr(dtr!xx_codart), NTSCStr(dtr!xx_desart), _
                                            NTSCInt(dtr!xx_fase), NTSCInt(dtr!xx_magaz), 0, NTSCDec(dtr!xx_daord), dtData, lCommessa)
                    End If
                Next
                lUltimo = lNumord
                lNumord += 1
            Next
            If bDatiNumProposto Then oCldGnor.AggiornaNuma(strDittaCorrente, strTipoNum, strSerie, nDatiAnno, lUltimo)
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function
End Class
