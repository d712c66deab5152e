''' <summary>
''' Entity of the customer card of the points of sale, FRMRESCCL (library BERESCCL): the balance of
''' a customer split into its accounting part, its cash movements not yet posted (credits collected,
''' debts paid back) and its sale documents not yet posted, with the rows of each and all of them
''' together with the running balance. Data class CLDRESCCL (491); see there how each part is read.
''' </summary>
Public Class CLERESCCL
    Inherits CLERECORE

    Public oCldSccl As CLDRESCCL
    ''' <summary>
    ''' The open items view shows the description of the rows (the invoice references) too: the
    ''' option BSRESCCL/OPZIONI/RiferimFattureInCG (-1 yes).
    ''' </summary>
    Public bRiferimFattureInCG As Boolean = False

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                   ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDRESCCL"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        oCldSccl = CType(ocldBase, CLDRESCCL)
        bRiferimFattureInCG = NTSCInt(ocldBase.GetSettingBus("BSRESCCL", "OPZIONI", ".", "RiferimFattureInCG", "0", " ", "0")) <> 0
        Return True
    End Function

    ''' <summary>
    ''' The customer's balances (accounting, cash movements, open documents), its name and
    ''' tblParamSaldi, its anagra row (an_partite, an_scaden). False, with a message, when the
    ''' account is no customer of the company.
    ''' </summary>
    Public Overridable Function GetInfoTotali(ByVal lConto As Integer, ByRef decContabile As Decimal, ByRef decCreditiClienti As Decimal, _
                                              ByRef decDocVendita As Decimal, ByRef strRagsoc As String, ByRef tblParamSaldi As DataTable) As Boolean
        Try
            oCldSccl.GetAnagra(strDittaCorrente, lConto, tblParamSaldi)
            If tblParamSaldi.Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130100000000016801, "Cliente |" & lConto.ToString & "| inesistente.")))
                Return False
            End If
            strRagsoc = NTSCStr(tblParamSaldi.Rows(0)!an_descr1)
            If Not oCldSccl.GetSaldi(strDittaCorrente, lConto, decContabile, decCreditiClienti, decDocVendita) Then Return False
            ' In the company's decimals of amounts, as the fields show them.
            decContabile = Math.Round(decContabile, oApp.NDecImporti)
            decCreditiClienti = Math.Round(decCreditiClienti, oApp.NDecImporti)
            decDocVendita = Math.Round(decDocVendita, oApp.NDecImporti)
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>The total of the customer's sale documents, posted or not.</summary>
    Public Overridable Function TotaleDocumentiVen(ByVal lConto As Integer) As Decimal
        Try
            Return Math.Round(oCldSccl.GetTotaleDocumenti(strDittaCorrente, lConto), oApp.NDecImporti)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Everything that makes up the balance from dtDa to dtA (a date not given, 01/01/1900, sets no
    ''' limit), in date order, with the running balance in xx_saldop.
    ''' </summary>
    Public Overridable Function GetDettaglioTotale(ByVal lConto As Integer, ByVal dtDa As Date, ByVal dtA As Date, ByRef dttOut As DataTable) As Boolean
        Try
            If dtA <= New Date(1900, 1, 1) Then dtA = New Date(2099, 12, 31)
            If Not oCldSccl.GetTotale(strDittaCorrente, lConto, dtDa, dtA, dttOut) Then Return False
            dttOut.Columns.Add("xx_saldop", GetType(Decimal))
            Dim decSaldo As Decimal = 0
            For Each dtr As DataRow In dttOut.Rows
                decSaldo += NTSCDec(dtr!xx_totale)
                dtr!xx_saldop = decSaldo
            Next
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>The customer's sale documents not yet posted, with what is left to collect.</summary>
    Public Overridable Function GetDettaglioDocVendita(ByVal lConto As Integer, ByRef dttOut As DataTable) As Boolean
        Try
            Return oCldSccl.GetDocVendita(strDittaCorrente, lConto, dttOut)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>The customer's cash movements not yet posted.</summary>
    Public Overridable Function GetDettaglioCreditiClie(ByVal lConto As Integer, ByRef dttOut As DataTable) As Boolean
        Try
            Return oCldSccl.GetCreditiClie(strDittaCorrente, lConto, dttOut)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>The customer's accounting rows: nCronologico 1 all of them by date, 0 its open items.</summary>
    Public Overridable Function GetDettaglioContabile(ByVal lConto As Integer, ByVal nCronologico As Integer, ByRef dttOut As DataTable) As Boolean
        Try
            Return oCldSccl.GetContabile(strDittaCorrente, lConto, nCronologico <> 0, dttOut)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>The option strNome of the customer card (column val), no row when it is not set.</summary>
    Public Overridable Function LeggiPers(ByVal strNome As String, ByRef dttOut As DataTable) As Boolean
        Try
            Return oCldSccl.GetOpzione(strNome, dttOut)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function
End Class
