''' <summary>
''' Entity of the ledger zoom FRMCGHLPA (library BECGHLPA): the postings of an account (prinot) by
''' open item, in chronological order or by item with the closed ones too, and the account's
''' balance of the exercise. Data class CLDCGHLPA (014).
''' </summary>
Public Class CLECGHLPA
    Inherits CLE__BASN

    Public oCldHlpa As CLDCGHLPA
    ''' <summary>
    ''' The open items show the description of the postings (the invoice references) and are split
    ''' by it: the option BSCGHLPA/OPZIONI/RiferimFattureInCG (non zero yes).
    ''' </summary>
    Public bRiferimFattureInCG As Boolean = False

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                   ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDCGHLPA"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        oCldHlpa = CType(ocldBase, CLDCGHLPA)
        bRiferimFattureInCG = NTSCInt(ocldBase.GetSettingBus("BSCGHLPA", "OPZIONI", ".", "RiferimFattureInCG", "0", " ", "0")) <> 0
        Return True
    End Function

    ''' <summary>
    ''' The postings of account lConto in dsHlpa (table PRINOT) in the order nOrdin: 0 the open items
    ''' (one row each), 1 chronological in exercise nEscomp, 2 all items with their postings.
    ''' bVisall takes both normal and integrative postings, else only those of strIntegr.
    ''' bStanziamenti: the open items of the accounts whose counterpart is lConto.
    ''' </summary>
    Public Overridable Overloads Function Apri(ByVal strDitta As String, ByVal nOrdin As Integer, ByVal bStanziamenti As Boolean, ByVal lConto As Integer, _
                                               ByVal nEscomp As Integer, ByVal bVisall As Boolean, ByVal strIntegr As String, ByRef dsHlpa As DataSet) As Boolean
        Try
            strDittaCorrente = strDitta
            Return oCldHlpa.GetData(strDitta, nOrdin, bStanziamenti, lConto, nEscomp, bVisall, strIntegr, bRiferimFattureInCG, dsHlpa)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The balance of account lConto in exercise nEscomp (with the previous one when bEsprec), in
    ''' the company's currency and in foreign currency. bVisall and strIntegr as in Apri.
    ''' </summary>
    Public Overridable Function CalcolaSaldoAttuale(ByVal strDitta As String, ByVal lConto As Integer, ByVal nEscomp As Integer, ByVal bVisall As Boolean, _
                                                    ByVal strIntegr As String, ByVal bEsprec As Boolean, ByRef dSaldo As Decimal, ByRef dSaldoVal As Decimal) As Boolean
        Try
            Return oCldHlpa.CalcolaSaldoAttuale(strDitta, lConto, nEscomp, strIntegr, bEsprec, bVisall, dSaldo, dSaldoVal)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function
End Class
