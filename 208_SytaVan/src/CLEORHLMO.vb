' Loads the open order lines of table MOVORD that a document can fulfil, adjusts their quantities,
' and then validates the user's edits and checks them before saving, all in memory. Init must run
' first, because it sets oCldHlmo, which every later call uses. GetData fills the caller's dataset
' and shares it as dsShared. It also sets bModuloTCO, strTipoDoc and bConsentiEvasSuperioreTC, and
' attaches the column-change handlers. Edits then pass through BeforeColUpdate and AfterColUpdate,
' which route by reflection to per-column methods. Salva runs TestPreSalva over the changed rows,
' and Ripristina and TrovaFigliKit work on the same shared rows.
#Region " Imports "

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLE__BASN
Imports SytaVan.CLDORHLMO

#End Region

''' <summary>
''' Inherits error handling, remote events, strDittaCorrente, strPrevCelValue and ocldBase from
''' CLE__BASN; every data access goes through oCldHlmo.
''' </summary>
Public Class CLEORHLMO
    Inherits CLE__BASN

#Region " Dichiarazioni "

    ' Dichiarazione dell'oggetto (ereditato) di Collegamento
    Public oCldHlmo As CLDORHLMO
    ' Dichiarazione del dataset
    Public dsShared As DataSet
    ''' <summary>
    ''' Read from the ConsentiEvasSuperioreTC setting in GetData. When False,
    ''' BeforeColUpdate_xx_quadaevatco rejects a size quantity above its residual as it is typed.
    ''' When True, TestPreSalva instead requires such a row to be fulfilled to balance.
    ''' </summary>
    Public bConsentiEvasSuperioreTC As Boolean
    ''' <summary>
    ''' Copied from bModTCO in GetData; turns on the per-size checks in TestPreSalva and is passed
    ''' to TrovaFigliKit.
    ''' </summary>
    Public bModuloTCO As Boolean
    ''' <summary>
    ''' Document type kept by GetData; the value "W" makes TestPreSalva also subtract the prepared
    ''' quantity from each size residual.
    ''' </summary>
    Public strTipoDoc As String = ""
#End Region

#Region " Init "
    ''' <summary>
    ''' Always returns True; the result of MyBase.Init is not checked, and the CType below throws if
    ''' ocldBase is not a CLDORHLMO.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP _
                            , ByRef oScriptEngine As INT__SCRIPT _
                            , ByRef oCleLbmenu As Object _
                            , ByVal strTabella As String _
                            , ByVal bRemoting As Boolean _
                            , ByVal strRemoteServer As String _
                            , ByVal strRemotePort As String) As Boolean

        ' Imposta il nome della classe di collegamento al database
        If strNomeDal = "BD__BASE" Then
            ' Only the default name is swapped, so a name already set to something else is kept.
            strNomeDal = "BDORHLMO"
        End If

        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        ' Crea il riferimento all'oggetto di connessione al database
        oCldHlmo = CType(ocldBase, CLDORHLMO)

        ' Inizializza l'oggetto di collegamento
        oCldHlmo.Init(oApp)

        Return True
    End Function
#End Region

#Region " Query di selezione "
    ''' <summary>
    ''' Same as the main overload with bNoFigliKit = False. On an exception it logs through
    ''' GestError and ends without a Return, so the caller gets False.
    ''' </summary>
    Public Overridable Function GetData(ByRef dttMmtrans As DataTable, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal bModTCO As Boolean, ByVal lCommeca As Integer, ByVal nApprovvig As Integer, ByVal bConfermato As Boolean, ByVal strQuery As String, ByVal strCodart As String, ByVal nFase As Integer, ByVal bCalcArticoPadre As Boolean, ByVal bNew As Boolean, ByRef dsOut As DataSet) As Boolean

        Try
            Return GetData(dttMmtrans, strTipork, nAnno, strSerie, lNumdoc, bModTCO, lCommeca, nApprovvig, bConfermato, strQuery, strCodart, nFase, bCalcArticoPadre, bNew, dsOut, False)

        Catch Err As Exception
            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Fills dsOut with the open order lines, then works out how much of each line is still
    ''' available. Quantities this document fulfilled earlier are given back, and those taken by the
    ''' current transaction are subtracted. Lines with nothing left are dropped. Finally it computes
    ''' net prices and attaches the validation handlers to MOVORD.
    ''' </summary>
    Public Overridable Function GetData(ByRef dttMmtrans As DataTable, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal bModTCO As Boolean, ByVal lCommeca As Integer, ByVal nApprovvig As Integer, ByVal bConfermato As Boolean, ByVal strQuery As String, ByVal strCodart As String, ByVal nFase As Integer, ByVal bCalcArticoPadre As Boolean, ByVal bNew As Boolean, ByRef dsOut As DataSet, ByVal bNoFigliKit As Boolean) As Boolean

        Dim bRit As Boolean = False
        Dim dtrRowsMovMag(), dtrRowsMovOrd() As DataRow
        Dim dttMovMag As New DataTable
        Dim lIndex As Integer = 0
        Dim strArticoPadre As String = ""
        Dim strDesArticoPadre As String = ""
        Dim dtrMovMag As DataRow
        Dim dtrNewRow As DataRow

        Try
            dtrRowsMovOrd = Nothing
            dtrRowsMovMag = Nothing

            ' Se esiste una classe custom che gestisce la funzione, la richiama
            Dim oOut As Object = Nothing
            ' The order must follow the parameters, because after a custom call indexes 0 and 14
            ' are read back as the ByRef outputs dttMmtrans and dsOut.
            Dim oIn As Object() = {dttMmtrans, strTipork, nAnno, strSerie, lNumdoc, bModTCO, lCommeca, nApprovvig, bConfermato, strQuery, strCodart, nFase, bCalcArticoPadre, bNew, dsOut, bNoFigliKit}
            Dim ArrInParam As New ArrayList(oIn)
            ' When a custom class handles the call, its result is returned at once, so the fields
            ' below and the event handlers are not set up.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), ArrInParam, oOut) Then
                dttMmtrans = CType(ArrInParam(0), DataTable)
                dsOut = CType(ArrInParam(14), DataSet)
                Return CBool(oOut)
            End If

            bModuloTCO = bModTCO
            strTipoDoc = strTipork

            ' Legge il parametro che consente evasioni superiori alla quantità residua per taglia
            bConsentiEvasSuperioreTC = (Val(oCldHlmo.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "ConsentiEvasSuperioreTC", "0", " ", "0")) <> 0)

            ' A failed load returns False before any quantity is adjusted.
            bRit = oCldHlmo.GetData(strDittaCorrente, strTipork, bModTCO, lCommeca, nApprovvig, bConfermato, strQuery, strCodart, nFase, dsOut, bNoFigliKit)

            If bRit = False Then
                Return False
            End If

            ' Marks the loaded rows as unchanged, so the original values form the baseline before
            ' the in-memory adjustments.
            dsOut.AcceptChanges()

            ' When an existing document is edited, the quantities it already fulfilled are given
            ' back to their order lines. For example, mo_quaeva 10 with a previous fulfilment of 4
            ' becomes 6, and xx_quadaeva grows by 4.
            If bNew = False Then

                'LEGGO RECORD DELLE EVASIONI PRECEDENTI E DECREMENTO MOVORD
                bRit = oCldHlmo.GetOrdiniEvasiDaMovmag(strDittaCorrente, strTipork, nAnno, strSerie, lNumdoc, dttMovMag)

                If bRit = False Then
                    Return False
                End If
                For Each dtrMovMag In dttMovMag.Rows
                    ' Rows closed to balance (mm_salcon "S") are skipped.
                    If dtrMovMag("mm_salcon").ToString() <> "S" Then
                        ' The filter is built by concatenation, with numbers via ToString and
                        ' strings via CStrSQL; only the first matching order line is adjusted.
                        dtrRowsMovOrd = dsOut.Tables("MOVORD").Select("mo_tipork = " & CStrSQL(dtrMovMag("mm_ortipo")) & " AND mo_anno = " & dtrMovMag("mm_oranno").ToString() & " AND mo_serie = " & CStrSQL(dtrMovMag("mm_orserie")) & " AND mo_numord = " & dtrMovMag("mm_ornum").ToString() & " AND mo_riga = " & dtrMovMag("mm_orriga").ToString())
                        If dtrRowsMovOrd.Length > 0 Then
                            ' Decrementa la quantita preparata/evasa
                            If strTipork = "W" Then
                                dtrRowsMovOrd(0)("mo_quapre") = ArrDbl(NTSCDec(dtrRowsMovOrd(0)("mo_quapre")) - NTSCDec(dtrMovMag("mm_quant")), 3)
                            Else
                                dtrRowsMovOrd(0)("mo_quaeva") = ArrDbl(NTSCDec(dtrRowsMovOrd(0)("mo_quaeva")) - NTSCDec(dtrMovMag("mm_quant")), 3)
                                If NTSCInt(dtrMovMag("mm_npnum")) > 0 Then
                                    dtrRowsMovOrd(0)("mo_quapre") = ArrDbl(NTSCDec(dtrRowsMovOrd(0)("mo_quapre")) + NTSCDec(dtrMovMag("mm_quant")), 3)
                                End If
                            End If
                            dtrRowsMovOrd(0)("xx_quadaeva") = ArrDbl(NTSCDec(dtrRowsMovOrd(0)("xx_quadaeva")) + NTSCDec(dtrMovMag("mm_quant")), 3)
                        End If
                    End If
                Next
            End If

            ' Rows of the transaction in progress are applied in the opposite direction to the
            ' stored ones, because they already take quantity from the order lines.
            If Not dttMmtrans Is Nothing Then
                If dttMmtrans.Rows.Count > 0 Then

                    ' Ottiene le righe in MOVMAG comprese nella transazione in corso
                    ' e le applica poichè sono già evase nella transazione stessa
                    dtrRowsMovMag = dttMmtrans.Select("ec_ornum <> 0", "ec_ortipo, ec_oranno, ec_orserie, ec_ornum, ec_orriga")
                    For lIndex = 0 To dtrRowsMovMag.Length - 1
                        dtrRowsMovOrd = dsOut.Tables("MOVORD").Select("mo_tipork = " & CStrSQL(dtrRowsMovMag(lIndex)("ec_ortipo")) & " AND mo_anno = " & dtrRowsMovMag(lIndex)("ec_oranno").ToString() & " AND mo_serie = " & CStrSQL(dtrRowsMovMag(lIndex)("ec_orserie")) & " AND mo_numord = " & dtrRowsMovMag(lIndex)("ec_ornum").ToString() & " AND mo_riga = " & dtrRowsMovMag(lIndex)("ec_orriga").ToString())

                        If dtrRowsMovOrd.Length > 0 Then
                            ' A fulfilment to balance removes the order line completely, whatever
                            ' quantity is left.
                            If dtrRowsMovMag(lIndex)("ec_salcon").ToString() = "S" Then

                                ' Evasione a saldo: elimina la riga
                                dtrRowsMovOrd(0).Delete()

                            Else

                                If strTipork = "W" Then
                                    ' For W the quantity counts as prepared. For other types it
                                    ' counts as fulfilled, and when ec_npnum > 0 it is also taken
                                    ' out of the prepared quantity.
                                    dtrRowsMovOrd(0)("mo_quapre") = ArrDbl(NTSCDec(dtrRowsMovOrd(0)("mo_quapre")) + NTSCDec(dtrRowsMovMag(lIndex)("ec_quant")), 3)

                                Else
                                    dtrRowsMovOrd(0)("mo_quaeva") = ArrDbl(NTSCDec(dtrRowsMovOrd(0)("mo_quaeva")) + NTSCDec(dtrRowsMovMag(lIndex)("ec_quant")), 3)

                                    If NTSCInt(dtrRowsMovMag(lIndex)("ec_npnum")) > 0 Then
                                        dtrRowsMovOrd(0)("mo_quapre") = ArrDbl(NTSCDec(dtrRowsMovOrd(0)("mo_quapre")) - NTSCDec(dtrRowsMovMag(lIndex)("ec_quant")), 3)
                                    End If
                                End If

                                ' Decrementa la quantità evadibile
                                dtrRowsMovOrd(0)("xx_quadaeva") = ArrDbl(NTSCDec(dtrRowsMovOrd(0)("xx_quadaeva")) - NTSCDec(dtrRowsMovMag(lIndex)("ec_quant")), 3)
                            End If
                        End If
                    Next

                    ' Ottiene le righe di MOVORD il cui saldo da evadere risulti a zero in base
                    ' all'applicazione fatta poco sopra
                    dtrRowsMovOrd = dsOut.Tables("MOVORD").Select("mo_quant > 0 " & IIf(strTipork = "W", "AND mo_quaeva + mo_quapre >= mo_quant", "AND mo_quaeva >= mo_quant").ToString())
                    ' The filter above selects lines with mo_quant > 0 that are fully covered, and
                    ' they are deleted. For W, prepared quantity also counts: with mo_quant 10,
                    ' mo_quaeva 6 and mo_quapre 4, the line goes for W but stays for other types.
                    ' This cleanup runs only when dttMmtrans has rows.
                    For lIndex = 0 To dtrRowsMovOrd.Length - 1
                        ' Elimina le righe per cui è già stato evaso tutto
                        dtrRowsMovOrd(lIndex).Delete()
                    Next
                End If
            End If

            ' Applica le modifiche
            dsOut.Tables("MOVORD").AcceptChanges()


            ' Calcola il prezzo netto applicando gli sconti di riga
            For Each dtrNewRow In dsOut.Tables("MOVORD").Rows

                ' The six discounts are applied in sequence, each on the price already reduced.
                ' With a price of 100 and discounts of 10 and 5, the result is 90 and then 85.5; a
                ' zero discount leaves the price unchanged.
                With dtrNewRow

                    .Item("xx_prezzonetto") = NTSCDec(.Item("xx_prezzonetto")) - (NTSCDec(.Item("xx_prezzonetto")) * NTSCDec(.Item("mo_scont1"))) / 100
                    .Item("xx_prezzonetto") = NTSCDec(.Item("xx_prezzonetto")) - (NTSCDec(.Item("xx_prezzonetto")) * NTSCDec(.Item("mo_scont2"))) / 100
                    .Item("xx_prezzonetto") = NTSCDec(.Item("xx_prezzonetto")) - (NTSCDec(.Item("xx_prezzonetto")) * NTSCDec(.Item("mo_scont3"))) / 100
                    .Item("xx_prezzonetto") = NTSCDec(.Item("xx_prezzonetto")) - (NTSCDec(.Item("xx_prezzonetto")) * NTSCDec(.Item("mo_scont4"))) / 100
                    .Item("xx_prezzonetto") = NTSCDec(.Item("xx_prezzonetto")) - (NTSCDec(.Item("xx_prezzonetto")) * NTSCDec(.Item("mo_scont5"))) / 100
                    .Item("xx_prezzonetto") = NTSCDec(.Item("xx_prezzonetto")) - (NTSCDec(.Item("xx_prezzonetto")) * NTSCDec(.Item("mo_scont6"))) / 100
                    ' Rounded only once, after all the discounts, to the decimals given by
                    ' TrovaNdec(0).
                    .Item("xx_prezzonetto") = ArrDbl(NTSCDec(.Item("xx_prezzonetto")), oCldHlmo.TrovaNdec(0))



                    ' Recupera Articolo Padre se bCalcArticoPadre è TRUE e il tipo riga è 'Y'
                    If bCalcArticoPadre And .Item("mo_tipork").ToString() = "Y" Then
                        ' The parent article is looked up through the line's origin order key
                        ' (mo_annoor, mo_serieor, mo_numordor, mo_rigaor).
                        oCldHlmo.GetArticoPadre(strDittaCorrente, NTSCInt(.Item("mo_annoor")), .Item("mo_serieor").ToString(), NTSCInt(.Item("mo_numordor")), NTSCInt(.Item("mo_rigaor")), strArticoPadre, strDesArticoPadre)
                        .Item("xx_articopadre") = strArticoPadre
                        .Item("xx_desarticopadre") = strDesArticoPadre
                    End If

                End With

            Next dtrNewRow
            ' Accepting here keeps the computed prices and parent articles out of the
            ' Added/ModifiedCurrent rows that TestPreSalva examines.
            dsOut.AcceptChanges()


            ' dsShared points to the same DataSet object as dsOut, so the caller's edits are the
            ' rows that the handlers, Salva and Ripristina see.
            dsShared = dsOut

            ' The handlers are removed first so that calling GetData again on the same table does
            ' not attach them twice; any failure here is ignored.
            Try
                ' Scollega gli eventi di VALIDAZIONE
                RemoveHandler dsShared.Tables("MOVORD").ColumnChanging, AddressOf Me.BeforeColUpdate
                RemoveHandler dsShared.Tables("MOVORD").ColumnChanged, AddressOf Me.AfterColUpdate
            Catch ex As Exception
            End Try

            ' Aggancia gli eventi di VALIDAZIONE
            AddHandler dsShared.Tables("MOVORD").ColumnChanging, AddressOf Me.BeforeColUpdate
            AddHandler dsShared.Tables("MOVORD").ColumnChanged, AddressOf Me.AfterColUpdate


            Return True

        Catch Err As Exception
            ' When the error is not rethrown, the function ends without a Return and yields False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
            End If
        End Try

    End Function
#End Region

#Region " Before Col Update "
    ''' <summary>
    ''' Runs before each MOVORD cell change. An unchanged value is recorded in strPrevCelValue and
    ''' then skipped. Any other value goes through CheckCellaShort and then to a public method named
    ''' BeforeColUpdate_ followed by the lowercased column name, when one exists. Size columns also
    ''' get the residual check.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strErr As String = ""

        Dim m As System.Reflection.MethodInfo
        Dim strMet As String

        Try
            ' Se il valore non cambia memorizza la cella e non esegue i controlli
            If ValoriUguali(e.ProposedValue.ToString(), e.Row(e.Column.ColumnName).ToString()) Then
                ' The key is the uppercased column name followed by ";". AfterColUpdate looks for
                ' this key to skip the matching change event.
                strPrevCelValue &= e.Column.ColumnName.ToUpper() & ";"
                Return
            End If

            ' *** Normative ***
            If CheckCellaShort(e, strErr) = False Then
                Throw New NTSException(oApp.Tr(Me, 128067822802778673, strErr))
            End If

            strMet = "BeforeColUpdate_" & e.Column.ColumnName.ToLower()

            ' With only a name, GetMethod finds public methods, so a handler for a column must be
            ' public to be found; for example, column xx_quadaeva reaches
            ' BeforeColUpdate_xx_quadaeva.
            m = Me.GetType().GetMethod(strMet)

            ' Se il metodo esiste procede
            If Not m Is Nothing Then
                m.Invoke(Me, New Object() {sender, e})
            End If

            ' Se è un campo per taglia richiama la funzione di controllo qtà evadibile
            If e.Column.ColumnName.ToLower().IndexOf("xx_quadaeva") > -1 And e.Column.ColumnName.Length > 11 Then
                BeforeColUpdate_xx_quadaevatco(sender, e)
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
            End If
        End Try

    End Sub

    ' Controlla la quantita da evadere
    Public Overridable Sub BeforeColUpdate_xx_quadaeva(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            ' Seleziona o deseleziona la riga
            If NTSCDec(e.ProposedValue) = 0 Then
                e.Row("xx_seleziona") = "N"
            Else
                e.Row("xx_seleziona") = "S"
            End If

            ' Evasione parziale se la quantita è inferiore alla quantita residua, altrimenti a saldo
            If NTSCDec(e.ProposedValue) < NTSCDec(e.Row("xx_qtares")) Then
                e.Row("xx_flevasdaeva") = "C"
            Else
                e.Row("xx_flevasdaeva") = "S"
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_xx_quadaevatco(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim nResiduo As Decimal = 0
        Try
            ' Controlla che la quantita da evadere non sia superiore al residuo della taglia
            If bConsentiEvasSuperioreTC <> True Then
                ' The suffix after the first 11 characters picks the matching size columns: for
                ' xx_quadaeva05 the residual is mo_quant05 minus mo_quaeva05. The prepared
                ' quantity is not counted here.
                nResiduo = NTSCDec(e.Row("mo_quant" & e.Column.ColumnName.Substring(11))) - NTSCDec(e.Row("mo_quaeva" & e.Column.ColumnName.Substring(11)))
                If NTSCDec(e.ProposedValue) > nResiduo Then
                    ' Putting the current value back as the proposed value turns the change into a
                    ' no-op; the user gets a warning rather than an exception.
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128584288510312500, "ATTENZIONE" & vbCrLf & "La quantità da evadere non può essere superiore a |" & nResiduo.ToString(oApp.FormatQta) & "|.")))
                    Return
                End If
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

#End Region

#Region " After Col Update "
    ''' <summary>
    ''' Runs after each MOVORD cell change. A change that BeforeColUpdate recorded as unchanged is
    ''' consumed and skipped. Otherwise it raises the GRIAGG event, ends the row edit, and routes to
    ''' a public AfterColUpdate_ method for the column. For a size column it also recomputes the
    ''' total.
    ''' </summary>
    Public Overridable Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strMet As String
        Dim m As System.Reflection.MethodInfo

        Try
            ' *** Toglie la cella ai pendenti
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() & ";") > -1 Then
                ' Removes only one occurrence of the key, so each recorded unchanged value skips
                ' exactly one event.
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() & ";"), e.Column.ColumnName.ToUpper().Length + 1)
                Return
            End If

            ' *** Lancia il ricalcolo delle griglie di aggregazione
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            e.Row.EndEdit()

            e.Row.EndEdit()


            strMet = "AfterColUpdate_" & e.Column.ColumnName.ToLower()

            m = Me.GetType().GetMethod(strMet)

            ' Se il metodo esiste procede
            If Not m Is Nothing Then
                m.Invoke(Me, New Object() {sender, e})
            End If

            ' Se è un campo per taglia ricalcola la quantità totale da evadere
            If e.Column.ColumnName.ToLower().IndexOf("xx_quadaeva") > -1 And e.Column.ColumnName.Length > 11 Then
                AfterColUpdate_xx_quadaevatco(sender, e)
            End If


        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try

    End Sub
#Region " After Col update TC "
    ''' <summary>
    ''' Sets xx_quadaeva to the sum of the 24 size columns xx_quadaeva01 to xx_quadaeva24, with a
    ''' negative total raised to 0. For example, sizes of 2 and 3 give 5.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_xx_quadaevatco(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim nSommaEvasioneTC As Decimal = 0

        Dim iLoop As Integer = 0

        Try
            ' Each of the 24 columns must exist in the row, or the lookup throws and goes to the
            ' error path.
            For iLoop = 1 To 24
                nSommaEvasioneTC = nSommaEvasioneTC + NTSCDec(e.Row("xx_quadaeva" & iLoop.ToString.PadLeft(2, "0"c)))
            Next
            If nSommaEvasioneTC < 0 Then
                nSommaEvasioneTC = 0
            End If

            ' Because the handlers are attached to this table, this assignment raises the change
            ' events again for xx_quadaeva. BeforeColUpdate_xx_quadaeva then updates the selection
            ' and the fulfilment flag from the new total.
            e.Row("xx_quadaeva") = nSommaEvasioneTC

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try

    End Sub
#End Region
#End Region

#Region " Edit validated "

    ''' <summary>
    ''' Code 0 means no job: the description is cleared and the value is accepted. Any other code
    ''' must exist in COMMESS, and ValCodiceDb fills strDesr with its description.
    ''' </summary>
    Public Overridable Function edCommeca_Validated(ByVal nCod As Integer, ByRef strDesr As String) As Boolean
        Dim bDatoTrovato As Boolean = False

        Try
            If nCod = 0 Then
                strDesr = ""
                Return True
            End If

            bDatoTrovato = oCldHlmo.ValCodiceDb(nCod.ToString(), strDittaCorrente, "COMMESS", "N", strDesr, Nothing, "", "", "")

            If bDatoTrovato = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127965883462031250, "Codice commessa |'" + nCod.ToString() + "'| inesistente")))
                Return False
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Same rule as edCommeca_Validated, but the code is checked against TABAPPR.
    ''' </summary>
    Public Overridable Function edAppro_Validated(ByVal nCod As Integer, ByRef strDesr As String) As Boolean
        Dim bDatoTrovato As Boolean = False

        Try
            If nCod = 0 Then
                strDesr = ""
                Return True
            End If

            bDatoTrovato = oCldHlmo.ValCodiceDb(nCod.ToString(), strDittaCorrente, "TABAPPR", "N", strDesr, Nothing, "", "", "")

            If bDatoTrovato = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128583600469687500, "Codice approvvigionatore |'" + nCod.ToString() + "'| inesistente")))
                Return False
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
            End If
        End Try

    End Function

#End Region

#Region " Ripristina "
    ''' <summary>
    ''' nRow indexes the rows that strFilter selects, not the whole table. Any error, such as an
    ''' index out of range or a missing dsShared, falls into the empty Catch and returns False.
    ''' </summary>
    Public Overridable Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        ' ***
        ' *** FUNZIONE CHE RIPRISTINA LE MODIFICHE DELLA RIGA SUL DATASET IN MEMORIA
        ' * * *
        Try
            dsShared.Tables("MOVORD").Select(strFilter)(nRow).RejectChanges()
            Return True

        Catch
        End Try
    End Function
#End Region

#Region " Salva "

    ''' <summary>
    ''' Saving is only in memory: after the checks pass, the changes to MOVORD are accepted and
    ''' nothing is written to the database here.
    ''' </summary>
    Public Overridable Function Salva() As Boolean

        Dim bRit As Boolean = True

        Try
            If TestPreSalva() = False Then
                Return False
            End If

            ' Once the changes are accepted, the rows are Unchanged, so Ripristina can no longer
            ' undo these edits.
            dsShared.Tables("MOVORD").AcceptChanges()

            Return bRit

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Checks only the rows that are added or modified since the last AcceptChanges. It returns
    ''' False with a warning on the first row that breaks a rule.
    ''' </summary>
    Public Overridable Function TestPreSalva() As Boolean
        ' ***
        ' *** FUNZIONE CHE CONTROLLA LE RIGHE INSERITE/MODIFICATE PRIMA DEL SALVATAGGIO
        ' * * *
        Dim nRow As Integer = 0
        Dim nTagli As Integer = 0

        Dim dtrRows() As DataRow

        Dim b_Set_Out As Boolean = False

        Dim nTgx As Integer = 0

        Dim nQuant As Decimal = 0

        Dim nEva As Decimal = 0

        Dim npre As Decimal = 0

        Try
            dtrRows = dsShared.Tables("MOVORD").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)


            For nRow = 0 To dtrRows.Length - 1

                ' Evasione parziale non consentita se la quantità da evadere supera quella residua
                If NTSCDec(dtrRows(nRow).Item("xx_quadaeva")) > NTSCDec(dtrRows(nRow).Item("xx_qtares")) And (dtrRows(nRow).Item("xx_flevasdaeva").ToString() = "C") Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128584300425781250, "Attenzione!" & vbCrLf & "E' obbligatorio evadere a saldo la riga" & vbCrLf & "quando la quantità da evadere supera o è uguale a quella evadibile.")))
                    Return False
                End If

                If bModuloTCO Then
                    b_Set_Out = False
                    nTgx = 0
                    ' For each size, the residual is quantity minus fulfilled (minus prepared too
                    ' for W), rounded to 3 decimals. The first size whose quantity to fulfil
                    ' exceeds its residual is kept as nTgx, counting from 1.
                    For nTagli = 1 To 24
                        nQuant = NTSCDec(dtrRows(nRow).Item("mo_quant" & nTagli.ToString().PadLeft(2, "0"c)))

                        nEva = NTSCDec(dtrRows(nRow).Item("mo_quaeva" & nTagli.ToString().PadLeft(2, "0"c)))

                        npre = NTSCDec(dtrRows(nRow).Item("mo_quapre" & nTagli.ToString().PadLeft(2, "0"c)))

                        If strTipoDoc = "W" Then
                            If NTSCDec(dtrRows(nRow).Item("xx_quadaeva" & nTagli.ToString().PadLeft(2, "0"c))) > ArrDbl(nQuant - nEva - npre, 3) Then
                                b_Set_Out = True
                                nTgx = nTagli
                                Exit For
                            End If
                        Else
                            If NTSCDec(dtrRows(nRow).Item("xx_quadaeva" & nTagli.ToString().PadLeft(2, "0"c))) > ArrDbl(nQuant - nEva, 3) Then
                                b_Set_Out = True
                                nTgx = nTagli
                                Exit For
                            End If
                        End If

                    Next

                    ' Con evasioni superiori consentite, la riga con una taglia oltre il residuo va evasa a saldo
                    If bConsentiEvasSuperioreTC Then
                        If b_Set_Out And (dtrRows(nRow).Item("xx_flevasdaeva").ToString() = "C") Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129557376434072266, "Attenzione!" & vbCrLf & "E' obbligatorio evadere a saldo la riga" & vbCrLf & "quando la quantità da evadere sulla taglia |" & nTgx & "| supera quella evadibile residua per quella taglia.")))
                            Return False
                        End If
                    End If
                End If
            Next

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
            End If
        End Try

    End Function
#End Region

#Region " Altre Funzioni "

    ' Controlla se l'ordine può impegnare anche il magazzino
    Public Overridable Function EsisteOrdineImpegno(ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByRef lRigaOut As Integer) As Boolean
        Try
            Return oCldHlmo.EsisteOrdineImpegno(strDittaCorrente, strTipork, nAnno, strSerie, lNumord, lRiga, lRigaOut)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ' Richiama un metodo che verifica se il documento è legato a un documento Retail
    Public Overridable Function IsDocRetail(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Boolean
        Try
            Return oCldHlmo.IsDocRetail(strDitta, strTipork, nAnno, strSerie, lNumdoc)

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, , oApp.InfoError))

        End Try
    End Function

    Public Overridable Function IsDocRetailNew(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Boolean
        Try
            Return oCldHlmo.IsDocRetailNew(strDitta, strTipork, nAnno, strSerie, lNumdoc)

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, , oApp.InfoError))

        End Try
    End Function

    ''' <summary>
    ''' Gets the kit component rows for a parent line and scales each component's xx_quadaeva by the
    ''' parent's ratio of quantity to fulfil over residual. For example, 5 of 10 gives 0.5, so a
    ''' component with 4 becomes 2. A parent residual of zero makes the Decimal division throw,
    ''' which goes to the error path.
    ''' </summary>
    Public Overridable Function TrovaFigliKit(ByVal dtrRow As DataRow) As DataTable
        Try
            Dim dttFigliKit As DataTable = oCldHlmo.TrovaFigliKit(dtrRow, bModuloTCO, strTipoDoc)
            Dim dbPerCent As Decimal = NTSCDec(dtrRow("xx_quadaeva")) / NTSCDec(dtrRow("xx_qtares"))
            Dim dtrFiglioKit As DataRow
            For Each dtrFiglioKit In dttFigliKit.Rows
                dtrFiglioKit("xx_quadaeva") = NTSCDec(dtrFiglioKit("xx_quadaeva")) * dbPerCent

                ' A parent fulfilled to balance forces "S" on every component. Otherwise a
                ' component below its own residual gets "C", and any other component keeps the
                ' flag it came with.
                If NTSCStr(dtrRow("xx_flevasdaeva")) = "S" Then
                    dtrFiglioKit("xx_flevasdaeva") = "S"
                ElseIf NTSCDec(dtrFiglioKit("xx_quadaeva")) < NTSCDec(dtrFiglioKit("xx_qtares")) Then
                    dtrFiglioKit("xx_flevasdaeva") = "C"
                End If

            Next dtrFiglioKit

            Return dttFigliKit

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
            End If

            ' Reached only when the error is not rethrown.
            Return Nothing
        End Try
    End Function

#End Region

End Class
