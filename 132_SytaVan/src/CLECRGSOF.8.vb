' Looks up leads, alternative destinations and supplier-catalogue articles, and fills prices on
' document detail rows, through the data layer oCldGsof and the shared menu component oCleComm
' cast to CLELBMENU. Results go to the first row of the shared TESTA table, to ByRef outputs or
' straight into the detail row passed in, and prices are read against the first row of the
' document header dttET. Every method catches its own exceptions: it either rethrows them as
' NTSException or raises them as a remote event. In the second case a Function falls through and
' returns its default value, False.
Imports System.Data.SqlClient
Imports System.Math
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STR
Imports SytaVan.CLA__DATA
Imports SytaVan.CLDCRGSOF
Imports SytaVan.CLE__MAIN
Imports SytaVan.CLELBMENU
Imports SytaVan.STRUis
Partial Public Class CLECRGSOF
    Inherits CLE__BASN
    '-------------------------------------------------------------------------------------------------------- 
    '-------------------------------------------------------------------------------------------------------- 
    '--------------------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------------
    Public Overridable Function DescrizioneLead(ByRef strCodLead As String) As Boolean
        ' Filled by ValCodiceDb with the matching lead row, which is then read as Rows(0).
        Dim dttLeads As New DataTable
        Dim lstrRagsoc As String = ""
        Try
            ' With no header row there is nothing to fill. Exit Try falls to End Function, so the
            ' result is False.
            If dsShared.Tables("TESTA").Rows.Count = 0 Then Exit Try

            ' Or does not short-circuit, so the database check always runs. A code that converts
            ' to zero is rejected even when a row is found, and the description field is blanked
            ' before returning False.
            If Not oCldGsof.ValCodiceDb(strCodLead, strDittaCorrente, "LEADS", "N", "", dttLeads, "", "", "") Or NTSCInt(strCodLead) = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128928402929799208, "Il codice del Lead indicato non è valido.")))
                dsShared.Tables("TESTA").Rows(0)("xx_lead") = ""
                Exit Try
            End If

            Dim drwLead As DataRow = dttLeads.Rows(0)

            ' The leading blank and the later Trim make an empty result collapse to "". Example:
            ' le_descr1 "ROSSI" and le_descr2 "SRL" give " ROSSI" + CrLf + "  SRL", which is
            ' stored with one leading space.
            lstrRagsoc = " "

            If NTSCStr(drwLead("le_descr1")) <> "" Then
                lstrRagsoc = lstrRagsoc + NTSCStr(drwLead("le_descr1"))
            End If

            If NTSCStr(drwLead("le_descr2")) <> "" Then
                lstrRagsoc = lstrRagsoc + vbCrLf + "  " + NTSCStr(drwLead("le_descr2"))
            End If

            dsShared.Tables("TESTA").Rows(0)("xx_lead") = NTSCStr(IIf(Trim(lstrRagsoc) <> "", " " + Trim(lstrRagsoc), ""))

            ' The address line is built the same way, except that le_indir replaces the seed
            ' instead of being appended.
            lstrRagsoc = " "

            If NTSCStr(drwLead("le_indir")) <> "" Then
                lstrRagsoc = NTSCStr(drwLead("le_indir"))
            End If

            If NTSCStr(drwLead("le_cap")) <> "" Then
                lstrRagsoc = lstrRagsoc + vbCrLf + "  " + NTSCStr(drwLead("le_cap"))
            End If

            If NTSCStr(drwLead("le_citta")) <> "" Then
                lstrRagsoc = lstrRagsoc + "  " + NTSCStr(drwLead("le_citta"))
            End If

            If NTSCStr(drwLead("le_prov")) <> "" Then
                lstrRagsoc = lstrRagsoc + "  (" + NTSCStr(drwLead("le_prov")) + ")"
            End If

            ' Example: le_indir "VIA ROMA 1", le_cap "20100", le_citta "MILANO" and le_prov "MI"
            ' store " VIA ROMA 1" + CrLf + "  20100  MILANO  (MI)".
            dsShared.Tables("TESTA").Rows(0)("xx_lead1") = NTSCStr(IIf(Trim(lstrRagsoc) <> "", " " + Trim(lstrRagsoc), ""))


            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the data layer reports a positive xx_count in the first DESTDIV row for
    ''' the account. It returns False when the count is zero or the table is empty.
    ''' </summary>
    Public Overridable Function IsCodleadWithDestdiv(ByVal lConto As Integer) As Boolean

        Dim oDsRef As DataSet = Nothing

        Try
            ' The data layer creates and fills oDsRef, which is then read by table name.
            oCldGsof.IsCodleadWithDestdiv(strDittaCorrente, lConto, oDsRef)

            If oDsRef.Tables("DESTDIV").Rows.Count > 0 Then
                If NTSCDec(oDsRef.Tables("DESTDIV").Rows(0)("xx_count")) > 0 Then
                    Return True
                End If
            End If

            Return False

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Returns the two agents and two carriers stored on an alternative destination of the given
    ''' account. The result is True even when the destination is not found; False comes only from a
    ''' handled exception.
    ''' </summary>
    Public Overridable Function GetAgenteVettoreDaDestdiv(ByVal lConto As Integer, ByVal lCoddest As Integer, ByRef nAgent1 As Integer, ByRef nAgent2 As Integer, _
                                                            ByRef nVettor1 As Integer, ByRef nVettor2 As Integer) As Boolean

        Dim oDttDestdiv As New DataTable

        Try
            ' The outputs are reset first, so a missing destination yields zeros rather than the
            ' caller's previous values.
            nAgent1 = 0 : nAgent2 = 0
            nVettor1 = 0 : nVettor2 = 0

            ' The account is passed as an extra key, so the destination code is matched only
            ' within that account.
            If oCldGsof.ValCodiceDb(NTSCStr(lCoddest), strDittaCorrente, "DESTDIV", "N", "", oDttDestdiv, NTSCStr(lConto), "", "") Then
                nAgent1 = NTSCInt(oDttDestdiv.Rows(0)("dd_agente"))
                nAgent2 = NTSCInt(oDttDestdiv.Rows(0)("dd_agente2"))
                nVettor1 = NTSCInt(oDttDestdiv.Rows(0)("dd_vett"))
                nVettor2 = NTSCInt(oDttDestdiv.Rows(0)("dd_vett2"))
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    '------------------------------------------------------------------------------------------
    Public Overridable Function RicercaImportDaArtest(ByVal strCodArtf As String, ByRef strArtImport As String) As Boolean
        Dim dttArtest As DataTable
        Dim strMsg As String = ""
        Dim strRet As String = ""

        Try
            dttArtest = New DataTable
            ' Only the first matching catalogue row is used later, for its article, supplier and
            ' brand codes.
            If Not oCldGsof.GetArticoFromArttest(strDittaCorrente, strCodArtf, dttArtest) Then Return False
            If dttArtest.Rows.Count = 0 Then Return False

            ' The user setting defaults to "-1", which CBool turns into True. The import is
            ' therefore allowed unless the setting is explicitly disabled.
            If Not CBool(oCldGsof.GetSettingBusDitt(strDittaCorrente, "OPZIONIUT", ".", ".", "OperatoreAbilCreazArticoli", "-1", " ", "-1")) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129949556238458210, _
                 "Attenzione!" & vbCrLf & _
                 "L'utente '" & oApp.User.Nome & "'" & vbCrLf & _
                 "non è abilitato all'mportazione/creazione degli articoli da catalogo fornitori." & vbCrLf & _
                 "Operazione annullata.")))
                Return False
            End If

            Dim oEvent As NTSEventArgs = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128578259597343750, "Vuoi importare l'articolo |" & strCodArtf & "| dal catalogo fornitori in anagrafica articoli?"))
            ThrowRemoteEvent(oEvent)
            ' Any answer other than "NO" continues the import.
            If oEvent.RetValue = "NO" Then Return False

            If Not CType(oCleComm, CLELBMENU).TestPreImportaArticoDaArtest(strDittaCorrente, strMsg) Then
                ThrowRemoteEvent(New NTSEventArgs("", strMsg))
                Return False
            End If

            ' strArtImport is written only here: it receives the created code on success and "" on
            ' failure. Earlier exits leave it unchanged.
            If Not CType(oCleComm, CLELBMENU).CreaArticoDaArtest(strDittaCorrente, NTSCStr(dttArtest.Rows(0)("ae_codartf")), NTSCStr(dttArtest.Rows(0)("ae_forn")), NTSCStr(dttArtest.Rows(0)("ae_codmarc")), strRet, strMsg) Then
                ThrowRemoteEvent(New NTSEventArgs("", strMsg))
                strArtImport = ""
                Return False
            Else
                strArtImport = strRet
                Return True
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Reads the price for a detail row from the header's price list and writes the list price, the
    ''' price and the net-price expression into the row. When a second list is requested, its price
    ''' is also written into ec_prelist.
    ''' </summary>
    Public Overridable Sub SettaPrezzo(ByRef dtrEC As System.Data.DataRow, ByVal strCodart As String, ByVal strVisMemList1 As String, ByVal nVisMemNumList As Integer)
        Dim strNewExpr As String = ""
        Dim dPrelist As Decimal = 0, dPrecalc As Decimal = 0, nMoltip As Decimal = 0, dQuant_iva As Decimal = 0
        ' lcodart stays 0 and is passed to every CercaPrezzo call.
        Dim nOrProg As Integer = 0, bProm As Integer = 0, lCodlist As Integer = 0, lcodart As Integer = 0
        Dim aRowsET_Par_Fornetdiv() As DataRow = Nothing, dScont1 As Decimal = 0
        Dim nScorpo_iva As Decimal = 0, nImp_iva As Decimal = 0
        Dim strCodartAlter As String = "", strCodmarc As String = ""


        Try
            If strCodart.Trim = "" Then Exit Sub
            If dtrEC("ec_flkit").ToString = "A" Then Exit Sub                                                'Non faccio nulla se è un articolo sostituto (in GOF sarebbe l'articolo a disponibilità esaurita)
            ' Rows already saved are repriced only when forced by bForzaLetturaPrezziQta, or while
            ' the article is being validated or row values recalculated.
            If dtrEC.RowState <> DataRowState.Added And bForzaLetturaPrezziQta = False Then
                If bInValidazCodart = False AndAlso bRicalcolaValoriRiga = False Then Exit Sub        'Esco se non sto validando l'articolo...
            End If

            nOrProg = NTSCInt(dtrEC("ec_codtpro"))
            lCodlist = NTSCInt(dttET.Rows(0)("et_listino"))
            ' The current net-price expression is passed ByRef to CercaPrezzo, which may replace
            ' it. It is written back to ec_flprznet afterwards.
            strNewExpr = NTSCStr(dtrEC("ec_flprznet"))
            ' When ec_umprz is not "S", a single lookup is made. It uses ec_ump only if
            ' bGestionePrezzi is set; otherwise the unit argument is empty.
            If dtrEC("ec_umprz").ToString <> "S" Then
                If Not CType(oCleComm, CLELBMENU).CercaPrezzo(strDittaCorrente, strCodart, lcodart, NTSCInt(dttET.Rows(0)("et_conto")), lCodlist, _
                                                NTSCStr(IIf(bGestionePrezzi, NTSCStr(dtrEC("ec_ump")), "")), _
                                                NTSCInt(dtrEC("ec_fase")), "P", True, nOrProg, 0, NTSCDate(dttET.Rows(0)("et_datdoc")), _
                                                NTSCInt(dttET.Rows(0)("et_valuta")), NTSCDec(dtrEC("ec_quant")), _
                                                dPrecalc, dPrelist, bProm, strNewExpr, nPrperqta, _
                                                nMoltip, dQuant_iva, dScont1, strCodartAlter, strCodmarc, " ", Nothing, DateTime.MinValue) Then
                    ' A failed lookup zeroes only the computed price. dPrelist keeps whatever the
                    ' call left in it.
                    dPrecalc = 0
                End If
            Else
                ' With ec_umprz "S", the price is first sought in the row's own unit ec_unmis.
                If Not CType(oCleComm, CLELBMENU).CercaPrezzo(strDittaCorrente, strCodart, lcodart, NTSCInt(dttET.Rows(0)("et_conto")), lCodlist, _
                                                dtrEC("ec_unmis").ToString, NTSCInt(dtrEC("ec_fase")), "P", True, nOrProg, 0, NTSCDate(dttET.Rows(0)("et_datdoc")), _
                                                NTSCInt(dttET.Rows(0)("et_valuta")), _
                                                NTSCDec(dtrEC("ec_quant")), dPrecalc, dPrelist, bProm, strNewExpr, nPrperqta, _
                                                nMoltip, dQuant_iva, dScont1, strCodartAlter, strCodmarc, " ", Nothing, DateTime.MinValue) Then dPrecalc = 0
                ' If ec_unmis gives no price, the lookup is retried in ec_ump. Any prices found
                ' are then converted to ec_unmis. The list price is converted with currency 0 and
                ' the computed price with the header currency.
                If dPrecalc = 0 Then
                    If Not CType(oCleComm, CLELBMENU).CercaPrezzo(strDittaCorrente, strCodart, lcodart, NTSCInt(dttET.Rows(0)("et_conto")), lCodlist, _
                                                    dtrEC("ec_ump").ToString, NTSCInt(dtrEC("ec_fase")), "P", True, nOrProg, 0, NTSCDate(dttET.Rows(0)("et_datdoc")), _
                                                    NTSCInt(dttET.Rows(0)("et_valuta")), _
                                                    NTSCDec(dtrEC("ec_quant")), dPrecalc, dPrelist, bProm, strNewExpr, nPrperqta, _
                                                    nMoltip, dQuant_iva, dScont1, strCodartAlter, strCodmarc, " ", Nothing, DateTime.MinValue) Then dPrecalc = 0
                    If dPrelist <> 0 Then CType(oCleComm, CLELBMENU).ConvertiPrezzoperUM(strDittaCorrente, strCodart, dtrEC("ec_unmis").ToString, dPrelist, 0)
                    If dPrecalc <> 0 Then CType(oCleComm, CLELBMENU).ConvertiPrezzoperUM(strDittaCorrente, strCodart, dtrEC("ec_unmis").ToString, dPrecalc, NTSCInt(dttET.Rows(0)("et_valuta")))
                End If
            End If


            dtrEC("ec_prelist") = dPrelist

            ' For a foreign-currency document, ec_prezvalc keeps the currency price. ec_prezzo
            ' gets its conversion at the document date and the header exchange rate.
            If NTSCInt(dttET.Rows(0)("et_valuta")) <> 0 Then
                dtrEC("ec_prezvalc") = dPrecalc
                dtrEC("ec_prezzo") = oCldGsof.ConvImpValuta(strDittaCorrente, True, dPrecalc, NTSCInt(dttET.Rows(0)("et_valuta")), _
                           NTSCDate(dttET.Rows(0)("et_datdoc")), NTSCDec(dttET.Rows(0)("et_cambio")), False)
            Else
                'Se il prezzo di listino è IVA inclusa devo sterilizzarlo per inserirlo all'interno della tabella
                If dttET.Rows(0)("et_scorpo").ToString = "S" Then
                    ' The VAT-inclusive price is kept in ec_preziva. ec_prezzo gets the net amount
                    ' that Scorporo derives from the row's VAT code, rounded to the unit-price
                    ' decimals from TrovaNdecSuPrzUn(0).
                    dtrEC("ec_preziva") = dPrecalc
                    nScorpo_iva = 0
                    nImp_iva = 0
                    oCldGsof.Scorporo(dPrecalc, NTSCInt(dtrEC("ec_codiva")), nScorpo_iva, nImp_iva, oCldGsof.TrovaNdecSuPrzUn(0))
                    dtrEC("ec_prezzo") = nScorpo_iva
                Else
                    dtrEC("ec_prezzo") = dPrecalc
                End If
            End If

            dtrEC("ec_flprznet") = strNewExpr

            ' The second-list lookup skips rows of type "Y" and "U". It uses list nVisMemNumList
            ' with account 0 and follows the same unit fallback as above. It overwrites the local
            ' prices, but only ec_prelist is written back.
            If strVisMemList1 = "S" And dtrEC("ec_tipork").ToString <> "Y" And dtrEC("ec_tipork").ToString <> "U" Then
                If dtrEC("ec_umprz").ToString <> "S" Then
                    If Not CType(oCleComm, CLELBMENU).CercaPrezzo(strDittaCorrente, strCodart, 0, 0, nVisMemNumList, _
                                                                        NTSCStr(IIf(bGestionePrezzi, NTSCStr(dtrEC("ec_unmis")), "")), _
                                                                        NTSCInt(dtrEC("ec_fase")), "P", True, nOrProg, 0, _
                                                                        NTSCDate(dttET.Rows(0)("et_datdoc")), _
                                                                        NTSCInt(dttET.Rows(0)("et_valuta")), _
                                                                        NTSCDec(dtrEC("ec_quant")), dPrecalc, dPrelist, bProm, strNewExpr, nPrperqta, _
                                                                        nMoltip, dQuant_iva, dScont1, strCodartAlter, strCodmarc, " ", Nothing, DateTime.MinValue) Then dPrecalc = 0
                Else
                    If Not CType(oCleComm, CLELBMENU).CercaPrezzo(strDittaCorrente, strCodart, 0, 0, nVisMemNumList, _
                                dtrEC("ec_unmis").ToString, NTSCInt(dtrEC("ec_fase")), "P", True, nOrProg, 0, _
                                NTSCDate(dttET.Rows(0)("et_datdoc")), NTSCInt(dttET.Rows(0)("et_valuta")), _
                                NTSCDec(dtrEC("ec_quant")), dPrecalc, dPrelist, bProm, strNewExpr, nPrperqta, _
                                nMoltip, dQuant_iva, dScont1, strCodartAlter, strCodmarc, " ", Nothing, DateTime.MinValue) Then dPrecalc = 0
                    If dPrecalc = 0 Then
                        If Not CType(oCleComm, CLELBMENU).CercaPrezzo(strDittaCorrente, strCodart, 0, 0, nVisMemNumList, _
                            dtrEC("ec_ump").ToString, NTSCInt(dtrEC("ec_fase")), "P", True, nOrProg, 0, _
                            NTSCDate(dttET.Rows(0)("et_datdoc")), NTSCInt(dttET.Rows(0)("et_valuta")), _
                            NTSCDec(dtrEC("ec_quant")), dPrecalc, dPrelist, bProm, strNewExpr, nPrperqta, _
                            nMoltip, dQuant_iva, dScont1, strCodartAlter, strCodmarc, " ", Nothing, DateTime.MinValue) Then dPrecalc = 0
                        If dPrelist <> 0 Then CType(oCleComm, CLELBMENU).ConvertiPrezzoperUM(strDittaCorrente, strCodart, dtrEC("ec_unmis").ToString, dPrelist, 0)
                        If dPrecalc <> 0 Then CType(oCleComm, CLELBMENU).ConvertiPrezzoperUM(strDittaCorrente, strCodart, dtrEC("ec_unmis").ToString, dPrecalc, NTSCInt(dttET.Rows(0)("et_valuta")))
                    End If
                End If

                ' When the second list has no list price, its computed price is shown instead.
                If dPrelist = 0 Then dPrelist = dPrecalc
                dtrEC("ec_prelist") = dPrelist

            End If

        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Finally
            ' Runs on every exit, including the early Exit Sub guards. Forced reading always
            ' leaves nPrperqta at 2.
            If bForzaLetturaPrezziQta Then
                nPrperqta = 2
            End If
        End Try
    End Sub

End Class
