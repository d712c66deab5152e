' Validates and prices single body rows of a document held in a DataTable, with header data taken
' from the first row of dttET. CorpoTestPreSalva runs a fixed sequence of checks on one row and
' stamps ec_ultagg only when every check passes. CorpoTestPreCancella only rejects negative row
' indexes. SettaValoriRiga computes the row value from price, quantity and cascaded row and header
' discounts, then calls CalcolaPrezzoNetto, which reads that value, so the value must be written
' first. Problems are reported by raising remote events, and MSG_YESNO events let the user's
' RetValue decide whether saving goes on.
Imports System
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLD__BASE
Imports SytaVan.CLE__BASE
Imports SytaVan.CLNFRWK
Partial Public Class CLECRGSOF
    Inherits CLE__BASN

#Region " Dichiarazioni "

#End Region

#Region " Events riga documento "

    ''' <summary>
    ''' Checks row nRow of dttCorpo before it is saved and returns False at the first failed check.
    ''' The order is article code, the ec_stasino rules, kit price, zero price or quantity
    ''' confirmations, net-price discounts, then the optional CorpoCheckRiga and lot checks. On an
    ''' exception that is not rethrown, the error is raised as an event and the function falls
    ''' through, returning False.
    ''' </summary>
    Public Overridable Function CorpoTestPreSalva(ByRef dttCorpo As DataTable, ByVal nRow As Integer) As Boolean

        Dim I As Integer = 0
        Dim nSpeseAbb As Decimal = 0
        Dim bOK As Boolean = True
        Dim dtrAux As DataRow
        Dim dttControllo As New DataTable
        Dim bTrovato As Boolean = False
        Dim sMod As String = ""
        Dim sKit As String = " "
        Dim nScont1 As Decimal = 0
        Dim nScont2 As Decimal = 0
        Dim sTipoRegaloScontoMerce As String = ""
        Dim sAnalSintLabel As String = " "

        Try
            dtrAux = dttCorpo.Rows(nRow)
            sKit = dtrAux("ec_flkit").ToString()
			'Questo controllo lo faccio qui allo scopo di prevenire i test di Obligatory xché mi sono dimenticato di impostare qualche campo obbligatorio
			If dtrAux("ec_codart").ToString().Trim() = "" Then
				' The empty article code is rejected before any other test, so later messages can
				' always show a code.
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222089687500, "Il codice articolo è un campo obbligatorio: indicarlo prima di salvare la riga")))
				Return False
			End If

            'New: Aggiunto not in 'B' x le riferimenti
            Select Case dtrAux("ec_stasino").ToString
                Case "N", "B", "D"
                    ' A row marked N, B or D is rejected when both quantity and price are nonzero;
                    ' a zero in either one is enough to pass.
                    If Not (NTSCDec(dtrAux("ec_quant")) = 0 Or NTSCDec(dtrAux("ec_prezzo")) = 0) Then
                        ' Passes only when the header et_tipork is "B" and the row is "D", so only
                        ' that pairing may keep a nonzero price and quantity.
                        If dttET.Rows(0).Item("et_tipork").ToString() <> "B" Or dtrAux("ec_stasino").ToString() <> "D" Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222090312500, "Una riga da non stampare deve contenere prezzo o quantità pari a 0.")))
                            Return False
                        End If
                    End If

                Case "O", "M", "P" 'Omaggi Sconto merce Addebiti omaggi conto visione
                    If bConsentiScontiSuOmaggi Then

                        If nScont1 <> 0 OrElse nScont2 <> 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130652745018926769, "Una riga di omaggi/sconto merce deve contenere sconti e provvigioni pari a 0. (articolo |" + dtrAux("ec_codart").ToString() + "|)")))
                            Return False
                        End If

                    Else


                        ' When discounts on free or discount-goods rows are not allowed, a nonzero
                        ' value in any of the six row discounts rejects the row.
                        If NTSCDec(dtrAux("ec_scont1")) <> 0 OrElse _
                           NTSCDec(dtrAux("ec_scont2")) <> 0 OrElse _
                           NTSCDec(dtrAux("ec_scont3")) <> 0 OrElse _
                           NTSCDec(dtrAux("ec_scont4")) <> 0 OrElse _
                           NTSCDec(dtrAux("ec_scont5")) <> 0 OrElse _
                           NTSCDec(dtrAux("ec_scont6")) <> 0 OrElse _
                           nScont1 <> 0 OrElse nScont2 <> 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222090468750, "Una riga di omaggi/sconto merce deve contenere sconti e provvigioni pari a 0. (articolo |" + dtrAux("ec_codart").ToString() + "|)")))
                            Return False

                        End If
                    End If

            End Select




            If sKit = "A" Or sKit = "T" Then
                ' Kit types A and T must carry a zero price; these same types are excluded from
                ' the zero-price confirmation that follows.
                If CDbl(dtrAux("ec_prezzo")) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222091406250, "Sulle righe con articoli di tipo 'Kit analitico' o 'Componente sintetico', il Prezzo deve essere a zero. (articolo |" + dtrAux("ec_codart").ToString() + "|)")))
                    Return False
                End If
            End If

            'aggiunto parametro bInCalcoloPromozioni 
            'in qnto l'utente puó dare un ordine di ricaricare la promozione senza una propria applicazione
            If NTSCDec(dtrAux("ec_prezzo")) = 0 And dtrAux("ec_codart").ToString() <> "D" _
                And dtrAux("ec_stasino").ToString() <> "N" And dtrAux("ec_stasino").ToString() <> "B" _
                And dtrAux("ec_stasino").ToString() <> "D" And sKit <> "A" And sKit <> "T" And Not bInCalcoloPromozioni Then

                ' Only zero-price rows that are printed, not kit A or T, and not being handled
                ' during promotion calculation reach this point. The user is asked to confirm, and
                ' a NO answer rejects the row.
                If Not bDisabilitaMsgPrezzoZero Then
                    Dim evntPrezzo As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128551619211190000, "Confermi Prezzo uguale a zero per l'articolo |" & dtrAux("ec_codart").ToString() & "|?"))
                    ThrowRemoteEvent(evntPrezzo)


                    If evntPrezzo.RetValue = "NO" Then
                        Return False
                    End If
                End If
            End If


            ' When ec_umprz is "S", the zero check uses ec_colli instead of ec_quant, matching the
            ' quantity used by SettaValoriRiga.
            If dtrAux("ec_umprz").ToString() = "S" Then

                If NTSCDec(dtrAux("ec_colli")) = 0 And dtrAux("ec_codart").ToString() <> "D" _
                    And dtrAux("ec_stasino").ToString() <> "N" And dtrAux("ec_stasino").ToString() <> "B" _
                    And dtrAux("ec_stasino").ToString() <> "D" Then

                    ' Rows whose ec_tipork is Y or U never get the zero-colli confirmation.
                    If Not bDisabilitaMsgQuantZero And bOK And dtrAux("ec_tipork").ToString() <> "Y" And dtrAux("ec_tipork").ToString() <> "U" And Not bInCalcoloPromozioni Then

                        Dim evntColli As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128551624225654000, "Confermi colli uguali a zero per l'articolo |" & dtrAux("ec_codart").ToString() & "|?"))
                        ThrowRemoteEvent(evntColli)

                        If evntColli.RetValue = "NO" Then
                            Return False
                        End If
                    End If


                End If
            Else

                If NTSCDec(dtrAux("ec_quant")) = 0 And dtrAux("ec_codart").ToString() <> "D" _
                    And dtrAux("ec_stasino").ToString() <> "N" And dtrAux("ec_stasino").ToString() <> "B" _
                    And dtrAux("ec_stasino").ToString() <> "D" Then

                    If Not bDisabilitaMsgQuantZero And bOK And dtrAux("ec_tipork").ToString() <> "Y" And dtrAux("ec_tipork").ToString() <> "U" And Not bInCalcoloPromozioni Then


                        Dim evntQuant As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128551619192470000, "Confermi quantità uguale a zero per l'articolo |" & dtrAux("ec_codart").ToString() & "|?"))
                        ThrowRemoteEvent(evntQuant)

                        If evntQuant.RetValue = "NO" Then
                            Return False
                        End If


                    End If

                End If
            End If

            ' A net-price row (ec_flprznet "S") must have all six row discounts at zero.
            If NTSCStr(dtrAux("ec_flprznet")) = "S" And (NTSCDec(dtrAux("ec_scont1")) <> 0 Or NTSCDec(dtrAux("ec_scont2")) <> 0 Or NTSCDec(dtrAux("ec_scont3")) <> 0 _
            Or NTSCDec(dtrAux("ec_scont4")) <> 0 Or NTSCDec(dtrAux("ec_scont5")) <> 0 Or NTSCDec(dtrAux("ec_scont6")) <> 0) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128517126976816000, "Una riga a prezzo netto deve avere tutti gli sconti pari a 0.")))
                Return False

            End If

            ' Only when bNew is set does the row also go through CorpoCheckRiga with argument 3; a
            ' False result stops the save.
            If bNew Then

                If Not CorpoCheckRiga(3, dtrAux) Then
                    Return False
                End If

            End If

            ' When bMovimQtaLotti is set, TestQtaLotto must accept the row's lot quantities.
            If bMovimQtaLotti Then
                If Not TestQtaLotto(dtrAux) Then
                    Return False
                End If
            End If

            ' Set only after every check has passed, so a rejected row keeps its previous
            ' ec_ultagg.
            dtrAux("ec_ultagg") = Date.Now

            Return True
        Catch ex As Exception
            ' When GestErrorCallThrow is true, the error is rethrown wrapped in NTSException;
            ' otherwise it is only reported.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Any row index of zero or more is accepted; a negative index returns False.
    ''' </summary>
    Public Overridable Function CorpoTestPreCancella(ByVal nRow As Integer) As Boolean
        Try
            If nRow < 0 Then Return False

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Function


    ''' <summary>
    ''' Writes ec_valore, and ec_valorev for foreign-currency headers, then the net unit price and
    ''' the promotion colours for the row. The net price must come after the value because
    ''' CalcolaPrezzoNetto divides ec_valore when the quantity is nonzero.
    ''' </summary>
    Public Overridable Sub SettaValoriRiga(ByVal dtrEC As DataRow)

        Dim nProvv1 As Decimal = 0
        Dim nPerc1 As Decimal = 0

        Dim sTipoRegaloOscontoMerce As String = "C"
        Dim nSc1 As Decimal = 0
        Dim nSc2 As Decimal = 0
        Dim nScP As Decimal = 0
        Dim nQta As Decimal = 0

        Try

            'Valori percentuali Header
            nSc1 = NTSCDec(dttET.Rows(0).Item("et_scont1"))
            nSc2 = NTSCDec(dttET.Rows(0).Item("et_scont2"))
            nScP = NTSCDec(dttET.Rows(0).Item("et_scopag"))

            'Vado a prendere le quantità delle righe
            If dtrEC("ec_umprz").ToString() <> "S" Then
                nQta = NTSCDec(dtrEC("ec_quant"))
            Else
                nQta = NTSCDec(dtrEC("ec_colli"))
            End If

            If sTipoRegaloOscontoMerce = "S" Then
                dtrEC("ec_valore") = 0
                dtrEC("ec_valorev") = 0
            Else

                ' Price times quantity over ec_perqta, with the six row discounts applied in
                ' cascade, is rounded to TrovaNdec(0) decimals. The header discounts are then
                ' applied and the result is rounded again. Example: price 10, quantity 5, perqta
                ' 1, scont1 10 gives 45; a header et_scont1 of 5 then gives 42.75 with two
                ' decimals.
                dtrEC("ec_valore") = ArrDbl(ArrDbl(NTSCDec(dtrEC("ec_prezzo")) * nQta / _
                        NTSCDec(dtrEC("ec_perqta")) * (100 - NTSCDec(dtrEC("ec_scont1"))) / 100 * _
                        (100 - NTSCDec(dtrEC("ec_scont2"))) / 100 * (100 - NTSCDec(dtrEC("ec_scont3"))) / 100 * _
                        (100 - NTSCDec(dtrEC("ec_scont4"))) / 100 * (100 - NTSCDec(dtrEC("ec_scont5"))) / 100 * _
                        (100 - NTSCDec(dtrEC("ec_scont6"))) / 100, oCldGsof.TrovaNdec(0)) * _
                        (100 - nSc1) / 100 * (100 - nSc2) / 100 * (100 - nScP) / 100, oCldGsof.TrovaNdec(0))

                ' The currency value is computed only when the header has a nonzero et_valuta. It
                ' uses ec_prezvalc with the same formula and rounding; otherwise ec_valorev is
                ' left as it was.
                If NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then
                    dtrEC("ec_valorev") = ArrDbl(ArrDbl(NTSCDec(dtrEC("ec_prezvalc")) * nQta / _
                        NTSCDec(dtrEC("ec_perqta")) * (100 - NTSCDec(dtrEC("ec_scont1"))) / 100 * _
                        (100 - NTSCDec(dtrEC("ec_scont2"))) / 100 * (100 - NTSCDec(dtrEC("ec_scont3"))) / 100 * _
                        (100 - NTSCDec(dtrEC("ec_scont4"))) / 100 * (100 - NTSCDec(dtrEC("ec_scont5"))) / 100 * _
                        (100 - NTSCDec(dtrEC("ec_scont6"))) / 100, oCldGsof.TrovaNdec(0)) * _
                        (100 - nSc1) / 100 * (100 - nSc2) / 100 * (100 - nScP) / 100, oCldGsof.TrovaNdec(0))
                End If
            End If

            'aggiunto il calcolo del prezzo netto
            CalcolaPrezzoNetto(dtrEC)

            ModificaRigaImpostaColoriPromozioni(dtrEC)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Fills xxo_prznet, the unit price after all discounts. The quantity tested here is always
    ''' ec_quant.
    ''' </summary>
    Public Overridable Sub CalcolaPrezzoNetto(ByVal dtrEc As DataRow)
        Try
            With dtrEc

                ' With zero quantity there is no value to divide, so the price is built from
                ' ec_prezzo. The six row discounts and ec_scontp are applied and rounded, then the
                ' header discounts are applied and rounded again. Example: price 20, scont1 50, no
                ' other discounts, gives 10.
                If NTSCDec(.Item("ec_quant")) = 0 Then

                    .Item("xxo_prznet") = ArrDbl(ArrDbl(NTSCDec(.Item("ec_prezzo")) * (100 - NTSCDec(.Item("ec_scont1"))) / 100 * _
                    (100 - NTSCDec(.Item("ec_scont2"))) / 100 * (100 - NTSCDec(.Item("ec_scont3"))) / 100 * _
                    (100 - NTSCDec(.Item("ec_scont4"))) / 100 * (100 - NTSCDec(.Item("ec_scont5"))) / 100 * _
                    (100 - NTSCDec(.Item("ec_scont6"))) / 100 * (100 - NTSCDec(.Item("ec_scontp"))) / 100, oCldGsof.TrovaNdec(0)) * _
                    (100 - NTSCDec(dttET.Rows(0).Item("et_scont1"))) / 100 * (100 - NTSCDec(dttET.Rows(0).Item("et_scont2"))) / 100 * _
                    (100 - NTSCDec(dttET.Rows(0).Item("et_scopag"))) / 100, oCldGsof.TrovaNdec(0))

                Else
                    ' Net unit price is the value spread over quantity and expressed per the
                    ' per-quantity unit, like ec_prezzo, and
                    ' is not rounded here. Example: value 42.75, quantity 5, ec_perqta 1 gives
                    ' 8.55.
                    .Item("xxo_prznet") = (NTSCDec(.Item("ec_valore")) / NTSCDec(.Item("ec_quant"))) * NTSCDec(.Item("ec_perqta"))
                End If

            End With
        Catch ex As Exception
            ' As in the other methods, the error is either rethrown or raised as an event, and the
            ' row keeps whatever was already written.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Sub

#End Region


End Class
