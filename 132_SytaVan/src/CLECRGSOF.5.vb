' Recalculates and flags the fields of a document's body rows after one of their columns changes.
' Price edits derive ec_prezzo from the VAT-inclusive price when the header's et_scorpo is "S", or
' from the foreign-currency price when et_valuta is positive. Price and discount edits then set
' their "modified" flags, and a change to any of those flags passes the row to ColoraCelle. Every
' handler reads header data from dttET.Rows(0), so the header table must hold a row before body
' rows are edited. Each handler returns True to accept the new value and False to reject it. A
' failure is either rethrown as NTSException or raised as a remote event, as GestErrorCallThrow
' decides.
Imports SytaVan.CLN__STD
Imports System.Windows.Forms
Imports SytaVan.CLNserver
Imports SytaVan.CLN_SQL
Imports SytaVan.CLN__CFG

Partial Public Class CLECRGSOF
    Inherits CLE__BASN

#Region " WOLF variables"

    '*** ART689
    '*** [INI] ART1673
    '*** [FINE] ART1673

#End Region

#Region " WOLF procedures "

    ''' <summary>
    ''' Runs when the VAT-inclusive price changes. If the header asks for VAT separation, Scorporo
    ''' splits ec_preziva using the row's VAT code and rounds to the decimals given by
    ''' TrovaNdecSuPrzUn(0). The net result becomes ec_prezzo. The price is then marked as modified
    ''' whether or not separation happened.
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_preziva(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            '*** [INI] SC_V099CP05
            Dim bImpostaAcc As Boolean
            ' These receive the outputs of Scorporo. Only dRigoPreziva is written back; dAcc is
            ' not read afterwards in this handler.
            Dim dRigoPreziva As Decimal, dAcc As Decimal

            ' Only the exact string "S" enables separation. A DBNull or empty et_scorpo converts
            ' to "" and leaves ec_prezzo untouched.
            bImpostaAcc = (dttET.Rows(0)("et_scorpo").ToString = "S")

            If bImpostaAcc Then
                ' The price and VAT code are read through NTSCDec and NTSCInt, so an empty value
                ' in either column reaches Scorporo as the converted value, not as DBNull.
                oCldGsof.Scorporo( _
                                    NTSCDec(e.Row("ec_preziva")), _
                                    NTSCInt(e.Row("ec_codiva")), _
                                    dRigoPreziva, _
                                    dAcc, _
                                    oCldGsof.TrovaNdecSuPrzUn(0) _
                                )

                ' This overwrites any ec_prezzo already on the row, including one the user typed,
                ' with the value derived from the VAT-inclusive price.
                e.Row("ec_prezzo") = dRigoPreziva
            End If
            '*** [FINE] SC_V099CP05
            e.Row("ec_flprzmod") = "S"

            Return True
        Catch Err As Exception

            ' When GestErrorCallThrow is false, the error is reported through ThrowRemoteEvent and
            ' execution leaves the function without a Return, so the caller receives False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    ''' <summary>
    ''' Runs when the price in the document's currency changes. If the header names a currency, the
    ''' price is converted with ConvImpValuta, using the current company, the document date and the
    ''' header's exchange rate et_cambio. With et_valuta empty or 0, NTSCInt yields 0, no conversion
    ''' is done, and the row is still flagged as price-modified.
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_prezvalc(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            If NTSCInt(dttET.Rows(0)("et_valuta")) > 0 Then
                e.Row("ec_prezzo") = oCldGsof.ConvImpValuta( _
                                        strDittaCorrente, _
                                        True, _
                                        NTSCDec(e.Row("ec_prezvalc")), _
                                        NTSCInt(dttET.Rows(0)("et_valuta")), _
                                        NTSCDate(dttET.Rows(0)("et_datdoc")), _
                                        NTSCDec(dttET.Rows(0)("et_cambio")), _
                                        False)
            End If

            ' This flag is set after the conversion, so ec_prezzo already holds the converted
            ' amount when ec_flprzmod changes.
            e.Row("ec_flprzmod") = "S"
            Return True
        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    ''' <summary>
    ''' Repeats the VAT separation of the ec_preziva handler, so a new VAT code re-derives the net
    ''' price from the unchanged VAT-inclusive price. Unlike that handler, it does not set
    ''' ec_flprzmod.
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_codiva(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            '*** [INI] SC_V099CP05
            Dim bImpostaAcc As Boolean
            Dim dRigoPreziva As Decimal, dAcc As Decimal

            ' The header is re-read on every call, so toggling et_scorpo affects only later edits,
            ' not rows already calculated.
            bImpostaAcc = (dttET.Rows(0)("et_scorpo").ToString = "S")

            If bImpostaAcc Then

                oCldGsof.Scorporo( _
                                    NTSCDec(e.Row("ec_preziva")), _
                                    NTSCInt(e.Row("ec_codiva")), _
                                    dRigoPreziva, _
                                    dAcc, _
                                    oCldGsof.TrovaNdecSuPrzUn(0) _
                                )

                e.Row("ec_prezzo") = dRigoPreziva
            End If
            '*** [FINE] SC_V099CP05

            Return True
        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    ''' <summary>
    ''' When the row's type code becomes "O", "M" or "P", all six discounts are reset to 0, unless
    ''' bConsentiScontiSuOmaggi allows discounts on those rows. Any other code leaves the discounts
    ''' as they are. For example, "M" with the setting off gives ec_scont1 through ec_scont6 all
    ''' equal to 0.
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_stasino(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            '*** [INI] ART1673
            Select Case e.Row("ec_stasino").ToString
                ' The value is read from e.Row, not from e.ProposedValue, and the comparison is
                ' case-sensitive; a lowercase "m" falls through unchanged.
                Case "O", "M", "P"

                    If Not bConsentiScontiSuOmaggi Then
                        e.Row("ec_scont1") = 0
                        e.Row("ec_scont2") = 0
                        e.Row("ec_scont3") = 0
                        e.Row("ec_scont4") = 0
                        e.Row("ec_scont5") = 0
                        e.Row("ec_scont6") = 0
                    End If
            End Select

            '*** [FINE] ART1673
            Return True
        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    ''' <summary>
    ''' Runs when the net-price flag changes. Only a new value of "S" on a row with a non-blank
    ''' article code triggers work; for anything else the value is accepted as is.
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_flprznet(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ' The test uses ProposedValue, the incoming value. The article code is trimmed, so a
            ' code made only of spaces counts as blank.
            If e.ProposedValue.ToString = "S" And NTSCStr(e.Row("ec_codart")).Trim <> "" Then

                ' An article code that GetMemDttArti cannot find rejects the flag change by
                ' returning False.
                If GetMemDttArti(e.Row("ec_codart").ToString).Rows.Count = 0 Then
                    Return False
                Else
                    ' The article's ar_clascon is read from the dttArti field, not from the table
                    ' GetMemDttArti returned, so the two must refer to the same article. The first
                    ' Boolean argument is False here, while the ec_codtpro handler passes True.
                    SettaCondCommerciali(False, True, e.Row, NTSCInt(dttArti.Rows(0)("ar_clascon")), nClscan)
                End If

            End If


            Return True
        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    ''' <summary>
    ''' Only a change to "S" stamps ec_datconf with today's date, formatted by ToShortDateString in
    ''' the current culture. Clearing the flag leaves the earlier date in place.
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_confermato(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            If NTSCStr(e.ProposedValue) = "S" Then e.Row("ec_datconf") = Now.ToShortDateString

            Return True
        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    ''' <summary>
    ''' Runs when ec_codtpro changes and reapplies the commercial conditions for the row's article.
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_codtpro(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ' A blank or all-space article code rejects the change, so the conditions are never
            ' applied to a row with no article.
            If e.Row("ec_codart").ToString.Trim = "" Then Return False

            ' The returned table is ignored and no row count is checked, so dttArti must contain
            ' the article when Rows(0) is read on the next step.
            GetMemDttArti(e.Row("ec_codart").ToString)

            SettaCondCommerciali(True, True, e.Row, NTSCInt(dttArti.Rows(0)("ar_clascon")), nClscan)

            Return True
        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    ''' <summary>
    ''' Marks ec_prezzo as manually changed whenever the price is set. That includes values written
    ''' by the ec_preziva, ec_prezvalc and ec_codiva handlers, if those writes also fire
    ''' column-change handling.
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_prezzo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            e.Row("ec_flprzmod") = "S"

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    ''' <summary>
    ''' Each of the six discount handlers that follow sets only its own flag: ec_scontN changes set
    ''' ec_flscNmod to "S", for N from 1 to 6. This lets a discount typed by hand be distinguished
    ''' from one that was not changed.
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_scont1(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            e.Row("ec_flsc1mod") = "S"

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    Public Overridable Function AfterColUpdate_CORPO_ec_scont2(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            e.Row("ec_flsc2mod") = "S"

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    Public Overridable Function AfterColUpdate_CORPO_ec_scont3(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            e.Row("ec_flsc3mod") = "S"

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    Public Overridable Function AfterColUpdate_CORPO_ec_scont4(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            e.Row("ec_flsc4mod") = "S"

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    Public Overridable Function AfterColUpdate_CORPO_ec_scont5(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            e.Row("ec_flsc5mod") = "S"

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    ''' <summary>
    ''' This is the last discount handler; a row carries exactly six discount columns, matching the
    ''' six cleared in the ec_stasino handler.
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_scont6(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            e.Row("ec_flsc6mod") = "S"

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    ''' <summary>
    ''' Every change to a modified flag, whether for the price, the six discounts or the two provv
    ''' columns, passes the whole row to ColoraCelle, so the row is refreshed as a unit rather than
    ''' one cell at a time.
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_flprzmod(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ColoraCelle(e.Row)

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    Public Overridable Function AfterColUpdate_CORPO_ec_flsc1mod(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ColoraCelle(e.Row)

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    Public Overridable Function AfterColUpdate_CORPO_ec_flsc2mod(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ColoraCelle(e.Row)

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    Public Overridable Function AfterColUpdate_CORPO_ec_flsc3mod(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ColoraCelle(e.Row)

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    Public Overridable Function AfterColUpdate_CORPO_ec_flsc4mod(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ColoraCelle(e.Row)

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    Public Overridable Function AfterColUpdate_CORPO_ec_flsc5mod(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ColoraCelle(e.Row)

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    Public Overridable Function AfterColUpdate_CORPO_ec_flsc6mod(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ColoraCelle(e.Row)

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    ''' <summary>
    ''' The two provv flags are handled exactly like the discount flags, but no handler in this file
    ''' sets them.
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_flprov1mod(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ColoraCelle(e.Row)

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    Public Overridable Function AfterColUpdate_CORPO_ec_flprov2mod(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try

            ColoraCelle(e.Row)

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function
    ''' <summary>
    ''' Recomputes margin and markup through CalcolaMargineRicarico when ec_valore changes, using
    ''' the header's document date.
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_valore(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        '
        ' AfterColUpdate_CORPO
        ' Procedure invocata dopo il cambiamento del valore di una colonna del dataset
        '
        ' I parametri sono:
        ' Sender (Object)		: e.Row.DataSet
        '
        ' e (DataColumnChangeEventArgs)	: Event arguments
        ' e.Row			: Riga contenente la colonna modificata
        ' e.Column		: Colonna modificata
        ' e.ProposedValue (object)	: Valore proposto (viene assegnato automaticamente se non viene annullato)
        '
        ' Valore di ritorno:
        ' True : Il valore della colonna è accettato
        ' False: Il valore della colonna viene rifiutato
        '

        Try

            '*** [INI] ART798
            If Not e.Row.Table.Columns.Contains("xxo_percricarico") Then
                ' All three xxo_ columns must exist on the body table. If any is missing, the
                ' change is accepted with no calculation, so tables built without them still work.
                Return True
            End If

            If Not e.Row.Table.Columns.Contains("xxo_percmargine") Then
                Return True
            End If

            If Not e.Row.Table.Columns.Contains("xxo_marginevalore") Then
                Return True
            End If

            ' The date comes from dttET.Rows(0), so the calculation uses the document date, not
            ' the current date, for whatever date-based lookup CalcolaMargineRicarico performs.
            CalcolaMargineRicarico(e.Row, NTSCDate(dttET.Rows(0)("et_datdoc")))
            '*** [FINE] ART798

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' This parameterless overload forwards to the CalcolaTotali overload that takes a
    ''' CLELBMENU.OutTestata, passing Nothing, and returns that overload's result unchanged.
    ''' </summary>
    Public Overridable Function CalcolaTotali() As Boolean
        ' The variable is declared before Try and starts as Nothing.
        Dim oOutTestata As CLELBMENU.OutTestata = Nothing
        Try
            Return CalcolaTotali(oOutTestata)

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try
    End Function

#End Region

End Class
