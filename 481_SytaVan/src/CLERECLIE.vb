''' <summary>
''' The retail customer (library BERECLIE), the entity of 098 FRMRECLIE and of its dialogs FRMRENUOV
''' (the new customer's ledger and code) and FRMRESTRU (the tools menu): it opens a customer's
''' account (ANAGRA) with its other addresses (DESTDIV), proposes the code of a new one under a
''' ledger of the company's chart, finds the customer of a loyalty card, reads the operator's retail
''' settings (CLERECORE.LeggiPers) and saves, on CLDRECLIE (480).
''' </summary>
Public Class CLERECLIE
    Inherits CLERECORE

    Public oCldClie As CLDRECLIE
    ''' <summary>The company's row: tb_azcodpcon (its chart), tb_flriccf ("S": new codes are proposed), tb_struttura.</summary>
    Public dttAnaz As New DataTable
    ''' <summary>An account is ledger * lContoProgrMoltip + progressive (the chart's structure: A/D 100000, B/C 1000000, else 10000).</summary>
    Public lContoProgrMoltip As Integer = 10000
    ''' <summary>"C" customers (the ledgers of type C).</summary>
    Public strTipoConto As String = "C"
    Public bNew As Boolean = False
    Public bNuovoContoProposto As Boolean = False
    ''' <summary>Set when the screen was opened by the point of sale to create its customer (the account goes back in dPar5).</summary>
    Public bCambiaClieGPV As Boolean = False
    ''' <summary>The account is the point of sale's generic customer (setting RetailClieGenerico).</summary>
    Public bClieGenerico As Boolean = False
    ''' <summary>The company has the loyalty module (GPE, supplementary module 8192).</summary>
    Public bModuloGpe As Boolean = False
    ''' <summary>The other addresses were edited: the save rewrites them.</summary>
    Public bRiscriviDestdiv As Boolean = False
    ''' <summary>The row of ANAGRA being edited.</summary>
    Public nCurRow As Integer = 0
    ''' <summary>The addresses the account points to (tax domicile, legal seat, residence, mail): kept apart from the others.</summary>
    Public lDestdomf As Integer = 0
    Public lDestsedel As Integer = 0
    Public lDestresan As Integer = 0
    Public lDestcorr As Integer = 0
    ''' <summary>The account open.</summary>
    Public lConto As Integer = 0

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                   ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDRECLIE"
        If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
        oCldClie = CType(ocldBase, CLDRECLIE)
        Return True
    End Function

    ''' <summary>
    ''' Reads the company's data that the screen needs before a customer is opened: its chart of
    ''' accounts (dttAnaz), the account structure (lContoProgrMoltip) and the loyalty module. False,
    ''' with a message, when the company has no row.
    ''' </summary>
    Public Overridable Function LeggiDatiDitta(ByVal strDitta As String) As Boolean
        Try
            strDittaCorrente = strDitta
            dttAnaz = New DataTable
            If Not oCldClie.LeggiDatiAzienda(strDitta, dttAnaz) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000000101, "Dati della ditta |" & strDitta & "| non trovati (tabanaz).")))
                Return False
            End If
            Select Case NTSCStr(dttAnaz.Rows(0)("tb_struttura"))
                Case "A", "D" : lContoProgrMoltip = 100000
                Case "B", "C" : lContoProgrMoltip = 1000000
                Case Else : lContoProgrMoltip = 10000
            End Select
            bModuloGpe = (ModuliSupDittaDitt(strDitta) And 8192) <> 0
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the account nConto into dsClie (ANAGRA, DESTDIV). For a new customer ANAGRA gets one
    ''' new row of that account (NuovoAnagra fills it); an account that exists already, or one that
    ''' is missing when not new, is reported and gives False.
    ''' </summary>
    Public Overridable Function Apri(ByVal strDitta As String, ByVal bNuovo As Boolean, ByVal nConto As Integer, ByVal strStato As String, ByRef dsClie As DataSet) As Boolean
        Try
            strDittaCorrente = strDitta
            If Not oCldClie.ApriAnagra(strDitta, nConto, dsClie) Then Return False
            If bNuovo Then
                If dsClie.Tables("ANAGRA").Rows.Count > 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000000102, "Il conto |" & nConto & "| esiste già.")))
                    Return False
                End If
                Dim dtrNew As DataRow = dsClie.Tables("ANAGRA").NewRow
                dtrNew("codditt") = strDitta
                dtrNew("an_conto") = nConto
                dsClie.Tables("ANAGRA").Rows.Add(dtrNew)
            ElseIf dsClie.Tables("ANAGRA").Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000000103, "Il cliente |" & nConto & "| non esiste.")))
                Return False
            End If

            Dim dtrClie As DataRow = dsClie.Tables("ANAGRA").Rows(0)
            nCurRow = 0
            lConto = nConto
            lDestdomf = NTSCInt(dtrClie("an_destdomf"))
            lDestsedel = NTSCInt(dtrClie("an_destsedel"))
            lDestresan = NTSCInt(dtrClie("an_destresan"))
            lDestcorr = NTSCInt(dtrClie("an_destcorr"))
            Dim dttGen As New DataTable
            bClieGenerico = LeggiPers("RetailClieGenerico", dttGen) AndAlso NTSCInt(dttGen.Rows(0)("val")) = nConto

            dsShared = dsClie
            RemoveHandler dsShared.Tables("ANAGRA").ColumnChanged, AddressOf Me.AfterColUpdate
            AddHandler dsShared.Tables("ANAGRA").ColumnChanged, AddressOf Me.AfterColUpdate
            bNew = bNuovo
            bRiscriviDestdiv = False
            bHasChanges = False
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills the new customer's row dtrAnagra: its account, ledger and chart, a customer ("C"), the
    ''' opening date and the operator. nCodanag and nDestin are the registry and delivery address it
    ''' starts with (0: none).
    ''' </summary>
    Public Overridable Function NuovoAnagra(ByVal nConto As Integer, ByVal nMastro As Integer, ByVal nCodanag As Integer, ByVal nDestin As Integer, _
                                            ByVal strDescMastro As String, ByRef dtrAnagra As DataRow) As Boolean
        Try
            If nConto <= 0 OrElse nMastro <= 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000000104, "Indicare il mastro e il codice del nuovo cliente.")))
                Return False
            End If
            dtrAnagra("an_conto") = nConto
            dtrAnagra("an_codmast") = nMastro
            dtrAnagra("an_codpcon") = NTSCStr(dttAnaz.Rows(0)("tb_azcodpcon"))
            dtrAnagra("an_tipo") = strTipoConto
            dtrAnagra("an_codanag") = nCodanag
            dtrAnagra("an_destin") = nDestin
            dtrAnagra("an_dtaper") = Now.Date
            dtrAnagra("an_ultagg") = Now
            dtrAnagra("an_opnome") = oApp.User.Nome
            dtrAnagra("an_privato") = "N"
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The ledger intMastro of the chart strCodPcon is one of customers (tb_tipomast strTipo) that the
    ''' operator may use: its description in strDescMastro and the next free progressive under it in
    ''' lContoProgr (the highest account of the ledger + 1).
    ''' </summary>
    Public Overridable Function TestMastro(ByVal intMastro As Integer, ByRef strDescMastro As String, ByVal strCodPcon As String, _
                                           ByVal strTipo As String, ByRef lContoProgr As Integer) As Boolean
        Dim dttMast As New DataTable
        Try
            strDescMastro = ""
            lContoProgr = 0
            If Not oCldClie.LeggiMastro(strCodPcon, intMastro, dttMast) Then Return False
            If NTSCStr(dttMast.Rows(0)("tb_tipomast")) <> strTipo Then Return False
            If Not PermessiMastroGPV(intMastro) Then Return False
            strDescMastro = NTSCStr(dttMast.Rows(0)("tb_desmast"))
            Dim lBase As Integer = intMastro * lContoProgrMoltip
            Dim lUltimo As Integer = oCldClie.UltimoConto(strDittaCorrente, lBase + 1, lBase + lContoProgrMoltip - 1)
            lContoProgr = If(lUltimo = 0, 1, lUltimo - lBase + 1)
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Whether the operator may put customers under the ledger nMastro: when the setting
    ''' ClieMastroGPV is set, only under that ledger or under the defaults ClieDefMastro /
    ''' ClieDefMastroAzi; with none of them set, under any customer ledger.
    ''' </summary>
    Public Overridable Function PermessiMastroGPV(ByVal nMastro As Integer) As Boolean
        Dim dtt As New DataTable
        Try
            Dim bLimitato As Boolean = False
            For Each strPers As String In New String() {"ClieMastroGPV", "ClieDefMastro", "ClieDefMastroAzi"}
                If LeggiPers(strPers, dtt) Then
                    bLimitato = True
                    If NTSCInt(dtt.Rows(0)("val")) = nMastro Then Return True
                End If
            Next
            Return Not bLimitato
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>The descriptions the screen shows beside the ledger, the payment code and the delivery address of the customer (blank when none).</summary>
    Public Overridable Function DescrCodici(ByVal dtrClie As DataRow, ByRef strDesMastro As String, ByRef strDesPaga As String, ByRef strDesDest As String) As Boolean
        Dim dtt As New DataTable
        Try
            strDesMastro = "" : strDesPaga = "" : strDesDest = ""
            If dttAnaz.Rows.Count > 0 AndAlso oCldClie.LeggiMastro(NTSCStr(dttAnaz.Rows(0)("tb_azcodpcon")), NTSCInt(dtrClie("an_codmast")), dtt) Then
                strDesMastro = NTSCStr(dtt.Rows(0)("tb_desmast"))
            End If
            If NTSCInt(dtrClie("an_codpag")) <> 0 Then
                oCldClie.ValCodiceDb(NTSCStr(NTSCInt(dtrClie("an_codpag"))), strDittaCorrente, "TABPAGA", "N", strDesPaga, dtt)
            End If
            If NTSCInt(dtrClie("an_destin")) <> 0 AndAlso dsShared IsNot Nothing AndAlso dsShared.Tables.Contains("DESTDIV") Then
                Dim dtrDest() As DataRow = dsShared.Tables("DESTDIV").Select("dd_coddest = " & NTSCInt(dtrClie("an_destin")))
                If dtrDest.Length > 0 Then strDesDest = NTSCStr(dtrDest(0)("dd_nomdest"))
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>The promotions of the customer open through its loyalty cards valid today.</summary>
    Public Overridable Function PromozioniCliente(ByRef dttPromo As DataTable) As Boolean
        Try
            Return oCldClie.LeggiPromozioni(strDittaCorrente, lConto, Now, dttPromo)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>The loyalty card whose barcode or code is strCodice: its row (ret_codtes, ret_conto) in dttTessera.</summary>
    Public Overridable Function ValidaTessera(ByVal strCodice As String, ByRef dttTessera As DataTable) As Boolean
        Try
            If NTSCStr(strCodice).Trim = "" Then Return False
            If Not oCldClie.CercaTessera(strDittaCorrente, strCodice, dttTessera) Then Return False
            Return dttTessera.Rows.Count > 0
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks the customer before the save: a name (an_descr1), a private person's surname, a payment code
    ''' that exists (or none); for a new customer, an account still free.
    ''' </summary>
    Public Overrides Function TestPreSalva() As Boolean
        Dim dtrClie As DataRow = dsShared.Tables("ANAGRA").Rows(nCurRow)
        If NTSCStr(dtrClie("an_privato")) = "S" AndAlso NTSCStr(dtrClie("an_cognome")).Trim = "" Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000000105, "Indicare il cognome del cliente privato.")))
            Return False
        End If
        If NTSCStr(dtrClie("an_descr1")).Trim = "" Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000000106, "Indicare la ragione sociale del cliente.")))
            Return False
        End If
        If Not oCldClie.ValCodiceDb(NTSCStr(NTSCInt(dtrClie("an_codpag"))), strDittaCorrente, "TABPAGA", "N") Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000000107, "Codice pagamento |" & NTSCInt(dtrClie("an_codpag")) & "| inesistente")))
            Return False
        End If
        If bNew Then
            Dim dsTmp As New DataSet
            oCldClie.ApriAnagra(strDittaCorrente, NTSCInt(dtrClie("an_conto")), dsTmp)
            If dsTmp.Tables("ANAGRA").Rows.Count > 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000000102, "Il conto |" & NTSCStr(dtrClie("an_conto")) & "| esiste già.")))
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>Saves the customer (a new one is inserted) and, when edited, its other addresses.</summary>
    Public Overloads Function Salva() As Boolean
        Try
            ' The screen's fields write through the row's view, which keeps them as an edit in
            ' progress: ended here, so the row is changed when it is written.
            For Each dtt As DataTable In dsShared.Tables
                For Each dtr As DataRow In dtt.Rows
                    If dtr.RowState <> DataRowState.Deleted AndAlso dtr.HasVersion(DataRowVersion.Proposed) Then dtr.EndEdit()
                Next
            Next
            If Not TestPreSalva() Then Return False
            Dim dttClie As DataTable = dsShared.Tables("ANAGRA")
            Dim dtrClie As DataRow = dttClie.Rows(nCurRow)
            dtrClie("an_ultagg") = Now
            If bNew AndAlso dtrClie.RowState <> DataRowState.Added Then
                dtrClie.AcceptChanges()
                dtrClie.SetAdded()
            End If
            If Not oCldClie.SalvaAnagra(strDittaCorrente, NTSCInt(dtrClie("an_conto")), dsShared, bRiscriviDestdiv) Then Return False
            dsShared.AcceptChanges()
            lConto = NTSCInt(dtrClie("an_conto"))
            bNew = False
            bRiscriviDestdiv = False
            bHasChanges = False
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean
        Return Salva()
    End Function

    ''' <summary>Drops the customer open and its edits.</summary>
    Public Overrides Function Ripristina() As Boolean
        Try
            If dsShared IsNot Nothing Then
                If dsShared.Tables.Contains("ANAGRA") Then RemoveHandler dsShared.Tables("ANAGRA").ColumnChanged, AddressOf Me.AfterColUpdate
                dsShared.RejectChanges()
            End If
            bNew = False
            bRiscriviDestdiv = False
            bHasChanges = False
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

End Class
