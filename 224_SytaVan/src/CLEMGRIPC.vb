' Spreads a total amount over a selection of articles in proportion to their weighted quantities,
' and writes the resulting per-unit prices as new price-list conditions. It also checks a
' processing/cost-type code and reads a default list number. Init must run first, because it binds
' oCldRipc, the data object that every query, delete and insert in the other methods goes through.
' Elabora works in three passes: it measures each article's quantity under the mode nRipart and
' sorts the articles into two tables; it divides the total by the summed weighted quantity; then
' it rewrites the list conditions for each table. Progress text and user messages go out through
' ThrowRemoteEvent, so callers only get True or False.
Imports SytaVan.CLN__STD
Imports SytaVan.CLDMGRIPC


Public Class CLEMGRIPC
    Inherits CLE__BASN
    ''' <summary>
    ''' Set only in Init, as the typed view of the inherited ocldBase; every other method
    ''' dereferences it without a check, so calling them before Init fails.
    ''' </summary>
    Public oCldRipc As CLDMGRIPC
    ''' <summary>
    ''' Passed unchanged to every quantity call in Elabora; nothing in this class sets it, so it
    ''' stays False unless the caller assigns it.
    ''' </summary>
    Public bSariaf As Boolean

    ''' <summary>
    ''' Returns True whenever nothing throws; the result of MyBase.Init is not checked.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean

        ' The name is replaced only while it is still "BD__BASE", so any other name set earlier is
        ' kept; the swap comes before MyBase.Init so the base initialisation runs with the new
        ' name.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDMGRIPC"

        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        ' CType throws InvalidCastException if the base did not produce a CLDMGRIPC (or a derived
        ' type), so a replacement data name must still yield that type.
        oCldRipc = CType(ocldBase, CLDMGRIPC)

        oCldRipc.Init(oApp)

        Return True

    End Function

    ''' <summary>
    ''' These six values are fixed: each backing field has an initialiser, the properties have no
    ''' setter, and nothing in this class reassigns them (36 for Moduli, 0 for the rest).
    ''' </summary>
    Private Moduli_P As Integer = 36
    ReadOnly Property Moduli() As Integer
        Get
            Moduli = Moduli_P
        End Get
    End Property
    Private ModuliExt_P As Integer = 0
    ReadOnly Property ModuliExt() As Integer
        Get
            ModuliExt = ModuliExt_P
        End Get
    End Property
    Private ModuliSup_P As Integer = 0
    ReadOnly Property ModuliSup() As Integer
        Get
            ModuliSup = ModuliSup_P
        End Get
    End Property
    Private ModuliSupExt_P As Integer = 0
    ReadOnly Property ModuliSupExt() As Integer
        Get
            ModuliSupExt = ModuliSupExt_P
        End Get
    End Property
    Private ModuliPtn_P As Integer = 0
    ReadOnly Property ModuliPtn() As Integer
        Get
            ModuliPtn = ModuliPtn_P
        End Get
    End Property
    Private ModuliPtnExt_P As Integer = 0
    ReadOnly Property ModuliPtnExt() As Integer
        Get
            ModuliPtnExt = ModuliPtnExt_P
        End Get
    End Property

    ''' <summary>
    ''' Returns True for an empty code (0) or a code found in TABLAVO, and False otherwise; strDescr
    ''' is filled ByRef by the lookup and cleared for 0.
    ''' </summary>
    Public Overridable Function edCodice_Validated(ByVal nCod As Integer, ByRef strDescr As String) As Boolean

        Dim Trovato As Boolean = False
        Dim dtTemp As DataTable

        Try

            ' Zero means no code has been entered, so it is accepted without touching the
            ' database.
            If nCod = 0 Then
                strDescr = ""
                edCodice_Validated = True
                Exit Function
            End If

            dtTemp = Nothing
            ' dtTemp starts as Nothing and is passed only because ValCodiceDb requires it; only
            ' the found flag and strDescr are used afterwards.
            Trovato = oCldRipc.ValCodiceDb(nCod.ToString, strDittaCorrente, "TABLAVO", "N", strDescr, dtTemp, "", "", "")

            If Trovato = False Then

                ' The user sees the message through the remote event, and the code is embedded
                ' between | marks inside the translated text.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128759699063668290, "Codice Lavorazione/Tipo costo da aggiornare: |'" & nCod.ToString & "'| inesistente")))
                edCodice_Validated = False
                Exit Function
            End If
            edCodice_Validated = True
            Exit Function

        Catch ex_P As Exception
            ' The error is either rethrown as NTSException or reported as an event; in the second
            ' case Exit Function leaves the Boolean result at its default, False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex_P, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex_P, Me, "", oApp.InfoError, "", False)))
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Same processing with bAggungiAListino = False, so new prices are never added on top of an
    ''' existing list price.
    ''' </summary>
    Public Overridable Function Elabora(ByVal dTotale As Decimal, ByVal nListino As Integer, ByVal nCodice As Integer, ByVal nRipart As Integer, ByVal strDataElab As String, ByVal strDaData As String, ByVal strAData As String, ByVal bAggarticoli As Boolean, ByVal strWhereArtico As String, ByVal bAvan0 As Boolean, ByVal bAvan1 As Boolean, ByVal bAvan2 As Boolean) As Boolean

        Try

            Elabora = Elabora(dTotale, nListino, nCodice, nRipart, strDataElab, strDaData, strAData, bAggarticoli, strWhereArtico, bAvan0, bAvan1, bAvan2, False)

        Catch ex_P As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex_P, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex_P, Me, "", oApp.InfoError, "", False)))
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Returns True only when every list write succeeds; any failure stops at the current article
    ''' and leaves earlier writes in place.
    ''' </summary>
    Public Overridable Function Elabora(ByVal dTotale As Decimal, ByVal nListino As Integer, ByVal nCodice As Integer, ByVal nRipart As Integer, ByVal strDataElab As String, ByVal strDaData As String, ByVal strAData As String, ByVal bAggarticoli As Boolean, ByVal strWhereArtico As String, ByVal bAvan0 As Boolean, ByVal bAvan1 As Boolean, ByVal bAvan2 As Boolean, ByVal bAggungiAListino As Boolean) As Boolean

        Dim i_st As Integer = 0
        Dim strMsgErr As String = ""
        Dim nIndice As Integer = 0
        Dim dQuantita As Decimal = Decimal.Zero
        Dim dQtaEquivalente As Decimal = Decimal.Zero
        Dim dQtaVal As Decimal = Decimal.Zero
        Dim dRimanenze As Decimal = Decimal.Zero
        Dim dAvan0 As Decimal = Decimal.Zero
        Dim dAvan1 As Decimal = Decimal.Zero
        Dim dAvanFinale As Decimal = Decimal.Zero
        Dim dCoeff As Decimal = Decimal.Zero
        Dim dTotRip As Decimal = Decimal.Zero
        Dim dPrezzoOrario As Decimal
        Dim dtArticoli As New DataTable
        Dim dtArticoliListino As New DataTable
        Dim dtArticoliNoListino As New DataTable

        Try

            'Elaborazione totalmente personalizzata
            Dim alParametriNT As New ArrayList(New Object() {dTotale, nListino, nCodice, nRipart, strDataElab, strDaData, strAData, bAggarticoli, strWhereArtico, bAvan0, bAvan1, bAvan2, bAggungiAListino})
            Const NomeFunzStd As String = "Elabora"
            Dim oCustomReturn As Object = Nothing
            ' The parameters are packed in declaration order for a custom override; when one
            ' handles the call, its result goes through CBool and none of the standard processing
            ' runs.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, alParametriNT, oCustomReturn) Then
                Elabora = CBool(oCustomReturn)
                Exit Function
            End If

            ThrowRemoteEvent(New NTSEventArgs("STATUSBAR:", oApp.Tr(Me, 128759940368922543, "Selezione articoli in corso...")))

            'Selezione del recordset degli articoli su cui fare l'aggiornamento
            If oCldRipc.SelezionaArticoli(strDittaCorrente, 0, "N", strWhereArtico, dtArticoli) = False Then
                ' Reached when SelezionaArticoli finds no articles matching strWhereArtico;
                ' nothing has been written yet.
                strMsgErr = "Attenzione!" & vbCrLf & "Non esistono articoli con le caratteristiche richieste." & vbCrLf & "Elaborazione annullata."
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128759949196891293, strMsgErr)))
                Elabora = False
                Exit Function
            End If

            ' prezzo_medio defaults to 1, so in every mode except 4 the per-unit share in dTotRip
            ' is just dCoeff times coeff.
            dtArticoliListino.Columns.Add("articolo", GetType(String))
            dtArticoliListino.Columns.Add("quantita", GetType(Decimal))
            dtArticoliListino.Columns.Add("coeff", GetType(Integer))
            dtArticoliListino.Columns.Add("unmis", GetType(String))
            dtArticoliListino.Columns.Add("prezzo_medio", GetType(Decimal))
            dtArticoliListino.Columns("prezzo_medio").DefaultValue = 1D
            ' This table has no prezzo_medio, because its rows are used only by the final loop,
            ' which is skipped for mode 4.
            dtArticoliNoListino.Columns.Add("articolo", GetType(String))
            dtArticoliNoListino.Columns.Add("quantita", GetType(Decimal))
            dtArticoliNoListino.Columns.Add("coeff", GetType(Integer))
            dtArticoliNoListino.Columns.Add("unmis", GetType(String))

            'Si elabora riga per riga il dataset delle righe
            For nIndice = 0 To dtArticoli.Rows.Count - 1

                ' The article code sits between | marks so that the translation can keep it apart
                ' from the text around it.
                strMsgErr = "Elaborazione articolo '|" & dtArticoli.Rows(nIndice)("ar_codart").ToString & "|' in corso..."
                ThrowRemoteEvent(New NTSEventArgs("STATUSBAR:", oApp.Tr(Me, 128759950861891293, strMsgErr)))

                'Si determina la quantità in carico al magazzino in base al listino trattato
                Select Case nRipart
                    ' Modes 0 and 1 differ only in the sign argument (-1 or 1) over
                    ' strDaData..strAData; in modes 0 to 2 the weighted quantity is added to the
                    ' total only when the call returns True.
                    Case 0
                        If oCldRipc.DeterminaQuantita(strDittaCorrente, -1, strDaData, strAData, "", dtArticoli.Rows(nIndice)("ar_codart").ToString, dtArticoli.Rows(nIndice)("ar_unmis").ToString, NTSCDec(dtArticoli.Rows(nIndice)("ar_conver").ToString), bSariaf, dQuantita) Then
                            'AZGRIPCON|2|17/11/2010|
                            dQtaEquivalente += (dQuantita * NTSCInt(dtArticoli.Rows(nIndice)("ar_catlifo").ToString))
                        End If
                    Case 1
                        If oCldRipc.DeterminaQuantita(strDittaCorrente, 1, strDaData, strAData, "", dtArticoli.Rows(nIndice)("ar_codart").ToString, dtArticoli.Rows(nIndice)("ar_unmis").ToString, NTSCDec(dtArticoli.Rows(nIndice)("ar_conver").ToString), bSariaf, dQuantita) Then
                            dQtaEquivalente += (dQuantita * NTSCInt(dtArticoli.Rows(nIndice)("ar_catlifo").ToString))
                        End If
                    ' Budget quantity for the same period, weighted by ar_catlifo like the other
                    ' modes.
                    Case 2
                        If oCldRipc.QuantitaABudget(strDittaCorrente, "M", dtArticoli.Rows(nIndice)("ar_codart").ToString, strDaData, strAData, dtArticoli.Rows(nIndice)("ar_unmis").ToString, NTSCDec(dtArticoli.Rows(nIndice)("ar_conver").ToString), bSariaf, dQuantita) Then
                            'ORDGRIPCON|2|17/11/2010|
                            dQtaEquivalente += (dQuantita * NTSCInt(dtArticoli.Rows(nIndice)("ar_catlifo").ToString))
                        End If
                    ' Stock up to strDataElab (dRimanenze), plus two forward quantities from
                    ' strDataElab to strAData: dAvan0 from ICInevasi and dAvan1 from the budget
                    ' progress.
                    Case 3
                        'IMPEZDATE|57|21/10/2011|
                        oCldRipc.DeterminaQuantita(strDittaCorrente, -1, strDaData, strDataElab, "", dtArticoli.Rows(nIndice)("ar_codart").ToString, dtArticoli.Rows(nIndice)("ar_unmis").ToString, NTSCDec(dtArticoli.Rows(nIndice)("ar_conver").ToString), bSariaf, dRimanenze)
                        oCldRipc.ICInevasi(strDittaCorrente, "R", dtArticoli.Rows(nIndice)("ar_codart").ToString, "C", strDataElab, strAData, dtArticoli.Rows(nIndice)("ar_unmis").ToString, NTSCDec(dtArticoli.Rows(nIndice)("ar_conver").ToString), bSariaf, dAvan0)
                        'AVAGRIPCON|2|17/11/2010|
                        oCldRipc.QuantitaABudgetAvanzamento(strDittaCorrente, "M", dtArticoli.Rows(nIndice)("ar_codart").ToString, strDataElab, strAData, dtArticoli.Rows(nIndice)("ar_unmis").ToString, NTSCDec(dtArticoli.Rows(nIndice)("ar_conver").ToString), bSariaf, dAvan1)
                        ' Select Case True takes the first flag that is True in the order bAvan0,
                        ' bAvan1, bAvan2, so only one formula applies even if several flags are
                        ' set.
                        Select Case True
                            Case bAvan0
                                dQuantita = dRimanenze + dAvan1
                            Case bAvan1
                                dQuantita = dRimanenze + dAvan0
                            ' Example: dRimanenze 10, dAvan0 4 and dAvan1 7 give 10 + 7 = 17,
                            ' because the larger of the two forward quantities wins.
                            Case bAvan2
                                If dAvan1 > dAvan0 Then
                                    dQuantita = dRimanenze + dAvan1
                                Else
                                    dQuantita = dRimanenze + dAvan0
                                End If
                        End Select
                        dQtaEquivalente += (dQuantita * NTSCInt(dtArticoli.Rows(nIndice)("ar_catlifo").ToString))
                    ' Here the weight uses the loaded value dQtaVal rather than the quantity, so
                    ' dCoeff later becomes a ratio of total to value, not to quantity.
                    Case 4
                        oCldRipc.DeterminaQtaValoreCarico(strDittaCorrente, strDaData, strAData, dtArticoli.Rows(nIndice)("ar_codart").ToString, dQuantita, dQtaVal)
                        dQtaEquivalente += (dQtaVal * NTSCInt(dtArticoli.Rows(nIndice)("ar_catlifo").ToString))
                End Select

                Select Case nRipart
                    Case 4
                        ' The check for dQuantita > 0 also keeps the average price dQtaVal /
                        ' dQuantita from dividing by zero; in this mode, articles without a
                        ' positive quantity are dropped.
                        If dQuantita > 0 Then
                            dtArticoliListino.Rows.Add(dtArticoliListino.NewRow)
                            With dtArticoliListino.Rows(dtArticoliListino.Rows.Count - 1)
                                !articolo = dtArticoli.Rows(nIndice)("ar_codart").ToString
                                !quantita = dQuantita
                                !prezzo_medio = dQtaVal / dQuantita
                                !coeff = NTSCInt(dtArticoli.Rows(nIndice)("ar_catlifo").ToString)
                                !unmis = dtArticoli.Rows(nIndice)("ar_unmis").ToString
                            End With
                        End If
                    Case Else
                        ' A positive quantity puts the article in the priced table; zero or
                        ' negative quantities go to the second table only when bAggarticoli is
                        ' set, and are dropped otherwise.
                        If dQuantita > 0 Then
                            dtArticoliListino.Rows.Add(dtArticoliListino.NewRow)
                            With dtArticoliListino.Rows(dtArticoliListino.Rows.Count - 1)
                                !articolo = dtArticoli.Rows(nIndice)("ar_codart").ToString
                                !quantita = dQuantita
                                !coeff = NTSCInt(dtArticoli.Rows(nIndice)("ar_catlifo").ToString)
                                !unmis = dtArticoli.Rows(nIndice)("ar_unmis").ToString
                            End With
                        Else
                            If bAggarticoli = True Then
                                dtArticoliNoListino.Rows.Add(dtArticoliNoListino.NewRow)
                                With dtArticoliNoListino.Rows(dtArticoliNoListino.Rows.Count - 1)
                                    !articolo = dtArticoli.Rows(nIndice)("ar_codart").ToString
                                    !quantita = dQuantita
                                    !coeff = NTSCInt(dtArticoli.Rows(nIndice)("ar_catlifo").ToString)
                                    !unmis = dtArticoli.Rows(nIndice)("ar_unmis").ToString
                                End With
                            End If
                        End If
                End Select
            Next

            ' Example: dTotale 1000, article A with quantity 10 and coeff 2, article B with 30 and
            ' 1, gives 20 + 30 = 50 and dCoeff = 20.
            If dQtaEquivalente <> Decimal.Zero Then
                dCoeff = (dTotale / dQtaEquivalente)
            Else
                strMsgErr = "Attenzione!" & vbCrLf & "La quantità equivalente totale è pari a zero." & vbCrLf & "Impossibile aggiornare i listini."
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128762274412675040, strMsgErr)))
                ThrowRemoteEvent(New NTSEventArgs("STATUSBAR:", oApp.Tr(Me, 128762274562987540, "Pronto.")))
                Elabora = False
                Exit Function
            End If

            'Si da un pò di "refresh"
            dtArticoli.Clear()
            ' Released early because only the two working tables are needed from here on; the
            ' Finally block clears and disposes it again.
            dtArticoli.Dispose()

            'Ciclo di aggiornamento dei listini
            For nIndice = 0 To dtArticoliListino.Rows.Count - 1

                Dim dtListino As DataTable = Nothing
                Dim strArticolo As String = NTSCStr(dtArticoliListino.Rows(nIndice)("articolo"))
                Dim strUnmis As String = NTSCStr(dtArticoliListino.Rows(nIndice)("unmis"))
                ' Reset for each article, so a base price found for one article never carries over
                ' to the next.
                dPrezzoOrario = Decimal.Zero

                ' dAvan0 and dAvan1 are reused as the quantity bounds of the condition: both hold
                ' the article's own quantity, or 0 in mode 4.
                If nRipart = 4 Then
                    dAvan0 = 0
                    dAvan1 = Decimal.Zero
                Else
                    dAvan0 = NTSCDec(dtArticoliListino.Rows(nIndice)("quantita").ToString)
                    dAvan1 = NTSCDec(dtArticoliListino.Rows(nIndice)("quantita").ToString)
                End If

                strMsgErr = "Aggiornamento listino articolo |" & dtArticoliListino.Rows(nIndice)("articolo").ToString & "| in corso..."
                ThrowRemoteEvent(New NTSEventArgs("STATUSBAR:", oApp.Tr(Me, 128762276051112540, strMsgErr)))

                ' Continuing the example, A gets 20 × 2 × 1 = 40 and B gets 20 × 1 × 1 = 20, and
                ' 40×10 + 20×30 = 1000 gives back the total; in mode 4 prezzo_medio scales the
                ' share by each article's average price.
                dTotRip = (dCoeff * NTSCInt(dtArticoliListino.Rows(nIndice)("coeff"))) * NTSCDec(dtArticoliListino.Rows(nIndice)("prezzo_medio"))

                ' Only when bAggungiAListino is set is the price of the first valid condition
                ' (lc_prezzo) added to the computed share.
                If bAggungiAListino = True Then
                    'Si sceglie l'eventuale listino base da cui scostare la rottura di scaglione
                    dtListino = oCldRipc.SelezionaListinoValido(strDittaCorrente, strArticolo, nCodice, 0, 0, 0, " ", nListino, strDataElab, dAvan0, dAvan1, strUnmis)

                    If Not dtListino Is Nothing AndAlso dtListino.Rows.Count > 0 Then
                        dPrezzoOrario = NTSCDec(dtListino.Rows(0)("lc_prezzo"))
                    End If
                End If

                'Si verifica se esiste già una condizione di listino uguale ma non ancora aggiornata
                If oCldRipc.SelezionaListinoAggiornato(strDittaCorrente, strArticolo, nCodice, 0, 0, 0, " ", nListino, strDataElab, dAvan0, dAvan1, strUnmis) = True Then
                    'Se la condizione è esatta quella già aggiornata non si fa nulla.
                    'Se la condizione è a scaglioni si cancella solo lo scaglione che va dalla quantita
                    'dAvan0 alla quantita dAvan1. Gli scaglioni contigui (superiori e inferiori) se presenti vengono lasciati.
                    If oCldRipc.CancellaListino(strDittaCorrente, strArticolo, nCodice, 0, 0, 0, " ", nListino, strDataElab, dAvan0, strUnmis) = False Then
                        ' Return inside Try still runs the Finally block, so the tables are
                        ' released and the status bar still reads "Pronto."; articles already
                        ' processed keep their new conditions.
                        Return False
                    End If
                End If

                'Si inserisce la nuova condizione di listino appena calcolata
                If oCldRipc.AggiornaListino(strDittaCorrente, strArticolo, nCodice, 0, 0, 0, " ", nListino, strDataElab, dAvan0, strUnmis) = False Then Return False

                ' The new price is the share plus any base price, written with a fixed end date
                ' and a quantity range from 0 to 9999999999.
                If oCldRipc.InserisciListino(strDittaCorrente, strArticolo, nCodice, 0, 0, 0, nListino, strDataElab, " ", dTotRip + dPrezzoOrario, CLN__STD.IntSetDate("31/12/2099"), 0, 9999999999D, 1, strUnmis, "", "N", 0, Date.Now.ToShortDateString, " ") = False Then Return False

            Next

            'Se è stato scelto di aggiungere anche gli articoli senza un listino associato allora
            'per quegli articoli si cerca un listino a cui scostare oppure (NON applicando alcun scostamento) si inserisce il nuovo listino
            If nRipart <> 4 AndAlso bAggarticoli = True Then
                ' Articles without a positive quantity get a condition only if some priced article
                ' shares their coeff; the priced row is used only for that match.
                For nIndice = 0 To dtArticoliNoListino.Rows.Count - 1

                    strMsgErr = "Aggiornamento listino articolo |" & dtArticoliNoListino.Rows(nIndice)("articolo").ToString & "| in corso..."
                    ThrowRemoteEvent(New NTSEventArgs("STATUSBAR:", oApp.Tr(Me, 128762473409413290, strMsgErr)))

                    For i_st = 0 To dtArticoliListino.Rows.Count - 1

                        ' Only coeff is compared, so any priced article with the same weight
                        ' qualifies, and the first one found is used.
                        If NTSCInt(dtArticoliListino.Rows(i_st)("coeff").ToString) = NTSCInt(dtArticoliNoListino.Rows(nIndice)("coeff").ToString) Then

                            'Si verifica se esiste già una condizione di listino uguale ma non ancora aggiornata
                            '(relativa dunque ad un articolo creato successivamente all'ultima versione dei listini).
                            'Se la condizione è esatta quella già aggiornata non si fa nulla.
                            'Se la condizione è a scaglioni si cancella solo lo scaglione che va dalla quantita
                            'dAvan0 alla quantita dAvan1. Gli scaglioni contigui (superiori e inferiori) se presenti vengono lasciati.
                            If oCldRipc.CancellaListino(strDittaCorrente, dtArticoliNoListino.Rows(nIndice)("articolo").ToString, nCodice, 0, 0, 0, " ", nListino, strDataElab, NTSCDec(dtArticoliNoListino.Rows(nIndice)("quantita").ToString), dtArticoliNoListino.Rows(nIndice)("unmis").ToString) = False Then
                                Return False
                            End If

                            'Si inserisce la nuova condizione di listino appena calcolata (relativa dunque ad un articolo creato successivamente all'ultima versione dei listini).
                            If oCldRipc.AggiornaListino(strDittaCorrente, dtArticoliNoListino.Rows(nIndice)("articolo").ToString, nCodice, 0, 0, 0, " ", nListino, strDataElab, NTSCDec(dtArticoliNoListino.Rows(nIndice)("quantita").ToString), dtArticoliNoListino.Rows(nIndice)("unmis").ToString) = False Then
                                Return False
                            End If

                            ' The price written is dAvanFinale, as returned by
                            ' SelezionaListinoNonAggiornato; when that call returns False, nothing
                            ' is inserted for the article after the delete and update.
                            If oCldRipc.SelezionaListinoNonAggiornato(strDittaCorrente, dtArticoliNoListino.Rows(nIndice)("articolo").ToString, nCodice, 0, 0, 0, " ", nListino, strDataElab, CLN__STD.IntSetDate("31/12/2099"), 0, 9999999999D, dtArticoliNoListino.Rows(nIndice)("unmis").ToString, dAvanFinale) = True Then
                                If oCldRipc.InserisciListino(strDittaCorrente, dtArticoliNoListino.Rows(nIndice)("articolo").ToString, nCodice, 0, 0, 0, nListino, strDataElab, " ", dAvanFinale, CLN__STD.IntSetDate("31/12/2099"), 0, 9999999999D, 1, dtArticoliNoListino.Rows(nIndice)("unmis").ToString, "", "N", 0, Date.Now.ToShortDateString, " ") = False Then
                                    Return False
                                End If
                            End If

                            ' Stops after the first matching coeff, so each article is processed
                            ' at most once.
                            Exit For
                        End If
                    Next
                Next
            End If

            ' Reached only when every delete, update and insert above returned True.
            Return True

        Catch ex_P As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex_P, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex_P, Me, "", oApp.InfoError, "", False)))
            Exit Function
        Finally
            ' Runs on every exit, including the early Returns and the custom-function exit, and
            ' always resets the status bar to "Pronto.".
            dtArticoli.Clear()
            dtArticoli.Dispose()
            dtArticoliListino.Clear()
            dtArticoliNoListino.Dispose()
            ThrowRemoteEvent(New NTSEventArgs("STATUSBAR:", oApp.Tr(Me, 128759943885172543, "Pronto.")))
        End Try

    End Function

    ''' <summary>
    ''' Reads tb_listcstd from record "1" of TABPEAC and returns it as an integer.
    ''' </summary>
    Public Overridable Function RitornaListino() As Integer

        Dim dtTemp As New DataTable

        Try

            oCldRipc.ValCodiceDb("1", strDittaCorrente, "TABPEAC", "N", "", dtTemp, "", "", "")
            ' If the record is missing, the result is 0 instead of an error.
            If dtTemp.Rows.Count = 0 Then
                Return 0
            End If
            Return NTSCInt(dtTemp.Rows(0)("tb_listcstd").ToString)


        Catch ex_P As Exception
            ' Unlike the other methods, this one always rethrows, so callers must handle
            ' NTSException rather than wait for a remote event.
            Throw New NTSException(GestError(ex_P, Me, "", oApp.InfoError, "", False))
        Finally

            dtTemp.Clear()
            dtTemp.Dispose()

        End Try

    End Function


End Class
