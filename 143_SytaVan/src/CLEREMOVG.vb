' Handles gift cards and prepaid cards for movement records, on top of a core entity class. Init
' must run first: it picks the data layer name, lets the base class build that layer, then keeps
' it typed as oCldMovg. ValidaGiftCard fills the caller's table with the card's movements, and
' ChiudiGiftCard expects that filled table in order to total and close the card. Errors are
' rethrown or raised as remote events, depending on GestErrorCallThrow.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__SQL
Imports SytaVan.CLD__BASE
Imports SytaVan.CLD__MODCON
Imports SytaVan.CLD__DOCUM

Public Class CLEREMOVG
    Inherits CLERECORE

#Region " SpecializeClass "
    'Dichiarazione della CLD specifica di questa Classe
    Public oCldMovg As CLDREMOVG

    ''' <summary>
    ''' Fixed module values returned by the read-only properties below; only ModuliSup_P is nonzero.
    ''' </summary>
    Private Moduli_P As Integer = 0
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 12288
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property
    '---------------------------------------------------------------------------------------
    Public Overloads Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        ' The default data layer name is replaced before the base Init runs, so the layer it
        ' creates is the one the cast below expects.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDREMOVG"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        oCldMovg = CType(ocldBase, CLDREMOVG)

        oCldMovg.Init(oApp)

        Return True
    End Function

    '----------------------------------------------------------------------------------------------------------
    Public Overridable Function ValidaGiftCard(ByVal strBarcode As String, ByRef dttMov As DataTable) As Boolean
        Try
            ' Prepaid cards and gift cards read their movements through different calls, but
            ' either way dttMov is filled for the same barcode.
            If oCldMovg.VerificaTesseraPrepagata(strDittaCorrente, strBarcode) Then
                If Not oCldMovg.GetMovimentiTessera(strDittaCorrente, strBarcode, dttMov) Then Return False
            Else
                If Not oCldMovg.GetMovimentiGiftCard(strDittaCorrente, strBarcode, dttMov) Then Return False
            End If

            ' An empty table means the card has no movements, so it is rejected. This also
            ' guarantees ChiudiGiftCard a first row to read.
            If dttMov.Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129996954854713282, "La tessera non risulta movimentata")))
                Return False
            End If

            Return True
        Catch ex As Exception
            ' On the event path the function falls through and returns False, the Boolean default.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function

    '----------------------------------------------------------------------------------------------------------
    Public Overridable Function ChiudiGiftCard(ByVal strTipo As String, ByVal strDescr As String, ByVal dttMov As DataTable) As Boolean
        Try
            ' Expiry is read from the first row only, and an expiry equal to now already counts as
            ' expired.
            If NTSCDate(dttMov.Rows(0).Item("mg_dtscad")) <= Now Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130005712215963916, "La Gift Card è scaduta")))
                Return False
            End If
            Dim dblTotImporti As Decimal = 0
            Dim dblTotImportiImp As Decimal = 0
            ' The balance is the sum of all movements: a load of 50 and a spend of -50 leave 0.
            ' Plain and VAT-included values are summed separately.
            For i As Integer = 0 To dttMov.Rows.Count - 1
                dblTotImporti += NTSCDec(dttMov.Rows(i).Item("mg_valore"))
                dblTotImportiImp += NTSCDec(dttMov.Rows(i).Item("mg_valoreivato"))
            Next

            ' The card is rejected only when both totals are zero. If either total is nonzero, it
            ' goes on to be closed.
            If dblTotImporti = 0 And dblTotImportiImp = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130005712190191246, "La Gift Card è esaurita.")))
                Return False
            End If

            ' Barcode and article code come from the first row, and both totals go to the data
            ' layer to close the card.
            Return oCldMovg.ChiudiGiftCard(strDittaCorrente, strTipo, NTSCStr(dttMov.Rows(0).Item("mg_barcode")), NTSCStr(dttMov.Rows(0).Item("mg_codart")), dblTotImporti, dblTotImportiImp, strDescr)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function
#End Region
End Class
