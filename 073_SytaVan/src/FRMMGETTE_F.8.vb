' Part of a form class that prepares label printing. It turns a call parameter string into a
' source mode (articles, documents or orders) with its keys, refuses two option combinations
' before work proceeds, and builds a code string from an article code, a net value and an optional
' stock value, placing each value's decimals before its integer digits. RiceviParametri fills form
' fields; the other two methods read only their arguments or the form's controls. Each method
' catches any exception and reports it through GestError with the form and the application's error
' settings.
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Controls
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__LNG

Partial Public Class FRMMGETTE_F
    Inherits SytaVan.FRM__CHIL


#Region "EVENTI PROPRI DELLA MASCHERA"

#End Region

#Region "FORM DESIGNER"

#Region "CAMPI"
#Region "Designer GRF_ETCDTCO_F"

#End Region
#End Region

#End Region

#Region "DEFINIZIONE DELLA FUNZIONE PREZZOCRIPTATO VB6"

    ''' <summary>
    ''' Builds strCodart followed by one slash-separated segment for the net value, plus a second
    ''' segment for the stock value when that is nonzero.
    ''' </summary>
    Overridable Function PrezzoCriptato(ByVal dValore As Decimal, ByVal dValcar As Decimal, ByVal strCodart As String) As String

        Try

            Dim strRis As String
            Dim strTemp As String
            Dim strValnet As String
            Dim strValcar As String

            ''*** questo è il codice criptato finito
            strRis = strCodart & "/00.0"

            ''*** questo è il valore netto in stringa
            strValnet = Format(dValore, "###0.00")

            ''*** gestione del valore in carico
            strValcar = Format(dValcar, "###0.00")

            ' Format with ###0.00 yields at least one integer digit and exactly two decimals, so
            ' 1234.5 becomes 1234.50; the default set above stays the result when no length branch
            ' matches. Each branch puts the two decimals first, then a dot, then the integer
            ' digits.
            If dValcar = 0 Then
                If Len(strValnet) = 3 Then
                    strTemp = strCodart & "/" & Mid(strValnet, 3, 1) & Mid(strValnet, 4, 1) & "." & Mid(strValnet, 1, 1)
                    strRis = strTemp
                ElseIf Len(strValnet) = 4 Then
                    ' Length 4, for example 5.25: characters 3 and 4 give 25 and character 1 gives
                    ' 5, so the result is strCodart/25.5.
                    strTemp = strCodart & "/" & Mid(strValnet, 3, 1) & Mid(strValnet, 4, 1) & "." & Mid(strValnet, 1, 1)
                    strRis = strTemp
                ElseIf Len(strValnet) = 5 Then
                    ' Length 5, for example 12.34, gives strCodart/34.12.
                    strTemp = strCodart & "/" & Mid(strValnet, 4, 1) & Mid(strValnet, 5, 1) & "." & Mid(strValnet, 1, 1) & Mid(strValnet, 2, 1)
                    strRis = strTemp
                ElseIf Len(strValnet) = 6 Then
                    ' Length 6, for example 123.45, gives strCodart/45.123.
                    strTemp = strCodart & "/" & Mid(strValnet, 5, 1) & Mid(strValnet, 6, 1) & "." & Mid(strValnet, 1, 1) & Mid(strValnet, 2, 1) & Mid(strValnet, 3, 1)
                    strRis = strTemp
                ElseIf Len(strValnet) > 6 Then
                    ' Longer values take the last two characters and everything before the
                    ' separator, so 1234.56 gives strCodart/56.1234.
                    strTemp = strCodart & "/" & Mid(strValnet, Len(strValnet) - 1, 2) & "." & Mid(strValnet, 1, Len(strValnet) - 3)
                    strRis = strTemp
                End If
            Else
                ' The net part is built first and the stock part is appended after it.
                If Len(strValnet) = 3 Then
                    strTemp = strCodart & "/" & Mid(strValnet, 3, 1) & Mid(strValnet, 4, 1) & "." & Mid(strValnet, 1, 1)
                    strRis = strTemp
                ElseIf Len(strValnet) = 4 Then
                    strTemp = strCodart & "/" & Mid(strValnet, 3, 1) & Mid(strValnet, 4, 1) & "." & Mid(strValnet, 1, 1)
                    strRis = strTemp
                ElseIf Len(strValnet) = 5 Then
                    strTemp = strCodart & "/" & Mid(strValnet, 4, 1) & Mid(strValnet, 5, 1) & "." & Mid(strValnet, 1, 1) & Mid(strValnet, 2, 1)
                    strRis = strTemp
                ElseIf Len(strValnet) = 6 Then
                    strTemp = strCodart & "/" & Mid(strValnet, 5, 1) & Mid(strValnet, 6, 1) & "." & Mid(strValnet, 1, 1) & Mid(strValnet, 2, 1) & Mid(strValnet, 3, 1)
                    strRis = strTemp
                ElseIf Len(strValnet) > 6 Then
                    strTemp = strCodart & "/" & Mid(strValnet, Len(strValnet) - 1, 2) & "." & Mid(strValnet, 1, Len(strValnet) - 3)
                    strRis = strTemp
                End If

                ' The stock value uses the same layout and is appended after another slash, so net
                ' 12.34 with stock 5.25 gives strCodart/34.12/25.5.
                If Len(strValcar) = 3 Then
                    strTemp = strRis & "/" & Mid(strValcar, 3, 1) & Mid(strValcar, 4, 1) & "." & Mid(strValcar, 1, 1)
                    strRis = strTemp
                ElseIf Len(strValcar) = 4 Then
                    strTemp = strRis & "/" & Mid(strValcar, 3, 1) & Mid(strValcar, 4, 1) & "." & Mid(strValcar, 1, 1)
                    strRis = strTemp
                ElseIf Len(strValcar) = 5 Then
                    strTemp = strRis & "/" & Mid(strValcar, 4, 1) & Mid(strValcar, 5, 1) & "." & Mid(strValcar, 1, 1) & Mid(strValcar, 2, 1)
                    strRis = strTemp
                ElseIf Len(strValcar) = 6 Then
                    strTemp = strRis & "/" & Mid(strValcar, 5, 1) & Mid(strValcar, 6, 1) & "." & Mid(strValcar, 1, 1) & Mid(strValcar, 2, 1) & Mid(strValcar, 3, 1)
                    strRis = strTemp
                ElseIf Len(strValcar) > 6 Then
                    strTemp = strRis & "/" & Mid(strValcar, Len(strValcar) - 1, 2) & "." & Mid(strValcar, 1, Len(strValcar) - 3)
                    strRis = strTemp
                End If
            End If

            Return strRis

        Catch excErr As Exception

            ' An empty string is returned in place of a partial code.
            Dim strMess As String = GestError(excErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Return ""

        End Try

    End Function
#End Region

#Region "DEFINIZIONE CONTROLLI VB.NET"

    ''' <summary>
    ''' Returns True only when neither refused combination applies, and each refusal shows a
    ''' translated message first. And does not short-circuit, so every operand is evaluated.
    ''' </summary>
    Overridable Function ControlliAggiuntivi() As Boolean

        Try

            ' The text is compared with the literal 0, not parsed as a number.
            If ckValuta.Checked = True And edValuta.Text = "0" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128678578560545631, "Il numero inserito nel campo 'Valuta' deve essere compreso tra 1 e 9999"))
                Return False
            End If

            ' The message ties operation 1 to dividing the label count by the number field, so a
            ' zero is refused only when printing is enabled and that operation is selected.
            If ckStampe.Checked = True And cbOperazione.SelectedValue = "1" And edNumMolt.Text = "0" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128678579659913595, "Non è possibile dividere il numero di etichette per 0"))
                Return False
            End If

            Return True

        Catch excErr As Exception

            ' No Return follows, so after an exception the function yields the Boolean default,
            ' False.
            Dim strMess As String = GestError(excErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Function

#End Region

#Region "DEFINIZIONE FUNZIONI"

    ''' <summary>
    ''' Reads oCallParams.strParam and sets exactly one of the three source flags from its
    ''' case-insensitive three-letter prefix, together with the keys for that source.
    ''' </summary>
    Overridable Sub RiceviParametri()

        Try

            Dim strTemp1 As String
            Dim arrTemp() As String

            ' Clearing the flags first means a missing parameter or an unknown prefix leaves the
            ' form in none of the three modes.
            Me.bDaArticoli = False
            Me.bDaDocumenti = False
            Me.bDaOrdini = False

            If Not oCallParams Is Nothing Then

                If Strings.Left(oCallParams.strParam, 3).ToUpper = "ART" Then

                    Me.bDaArticoli = True
                    Me.bDaDocumenti = False
                    Me.bDaOrdini = False
                    ' Fixed-width layout: three prefix characters, one separator, the article code
                    ' in CodartMaxLen characters from position 5, another separator, then nine
                    ' characters of quantity.
                    Me.strArticoli = Mid(oCallParams.strParam, 5, CodartMaxLen)
                    lQuantita = NTSCInt(Mid(oCallParams.strParam, CodartMaxLen + 6, 9))

                ElseIf Strings.Left(oCallParams.strParam, 3).ToUpper = "DOC" Then

                    Me.bDaArticoli = False
                    Me.bDaDocumenti = True
                    Me.bDaOrdini = False
                    strTemp1 = oCallParams.strParam
                    ' Field 0 is the prefix and fields 1 to 5 are type, year, series, number and
                    ' row. With fewer than six fields an index error goes to the catch, after
                    ' bDaDocumenti has already been set.
                    arrTemp = strTemp1.Split(";"c)
                    Me.strTipoDocu = arrTemp(1)
                    Me.nAnnoDocu = NTSCInt(arrTemp(2))
                    Me.strSerieDocu = arrTemp(3)
                    Me.lNumDocu = NTSCInt(arrTemp(4))
                    Me.lRigaDocu = NTSCInt(arrTemp(5))

                ElseIf Strings.Left(oCallParams.strParam, 3).ToUpper = "ORD" Then

                    Me.bDaArticoli = False
                    Me.bDaDocumenti = False
                    Me.bDaOrdini = True
                    strTemp1 = oCallParams.strParam
                    ' Same field layout as the document case; only the mode flag differs.
                    arrTemp = strTemp1.Split(";"c)
                    Me.strTipoDocu = arrTemp(1)
                    Me.nAnnoDocu = NTSCInt(arrTemp(2))
                    Me.strSerieDocu = arrTemp(3)
                    Me.lNumDocu = NTSCInt(arrTemp(4))
                    Me.lRigaDocu = NTSCInt(arrTemp(5))

                End If

            End If

        Catch excErr As Exception

            Dim strMess As String = GestError(excErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

#End Region

End Class
