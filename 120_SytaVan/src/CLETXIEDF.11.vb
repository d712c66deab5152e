' Validates prima nota rows held in the shared dataset dsShared and prepares the deferred-VAT
' (esigibilità differita) settlement of a row. IncassoIvaDiff clears the row's link to a source
' invoice and rebuilds the SALDI table through oCldIedf.GetSaldiIvaDiff. It then subtracts what
' PRINOT rows already settle from each open item, and either only checks coverage or asks the UI,
' through a remote event, which document to link before generating the reversal.
' CheckErrorRegIvaDiff spreads one row's error to every row of the same registration, and the
' other Controlla functions check accrual dates and analytic-accounting detail rows in PRIANAFULL
' or PRIANA2FULL. Each method either rethrows as NTSException when GestErrorCallThrow says so, or
' raises the error as a remote event, in which case a Boolean function ends with its default
' False.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Web
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports ADODB
Imports SytaVan.CLE_INTER
Imports System.Math

Partial Public Class CLETXIEDF
    Inherits CLE__BASE


#Region " Move"

    ''' <summary>
    ''' Leaves the valid causal code in nCausale and returns True only if that code exists in
    ''' TABCAUC. When the TABPECG lookup gives no row, the value the caller passed in is the one
    ''' validated.
    ''' </summary>
    Public Overridable Function LeggiCausaleInsoluti(ByRef nCausale As Integer) As Boolean

        Try


            Dim dttC As New DataTable


            'SE ESISTE PECG PRENDE LA CAUSALE PER INSOLUTI
            If oCldIedf.ValCodiceDb("1", strDittaCorrente, "TABPECG", "N", "", dttC) Then
                If Not dttC Is Nothing Then
                    If dttC.Rows.Count > 0 Then
                        ' Overwrites the caller's value with the causal code for unpaid items
                        ' configured in TABPECG.
                        nCausale = NTSCInt(dttC.Rows(0).Item("tb_cauins"))
                    End If
                End If
            End If

            If oCldIedf.ValCodiceDb(nCausale.ToString, strDittaCorrente, "TABCAUC", "N", "", dttC) Then
                If Not dttC Is Nothing Then
                    If dttC.Rows.Count > 0 Then
                        Return True
                    End If
                End If
            End If

            ' A code that does not validate is reset to 0, so callers can rely on nCausale being
            ' either a known code or zero.
            nCausale = 0
            Return False

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Works only when nIvaDiff is 2. With bCheckOnly it returns whether the open item referenced
    ''' by the first row of dttTmpIvaEssDiff still covers dImporto. Otherwise it links dtrT to a
    ''' document chosen by the user and generates the reversal. It returns False on every early
    ''' exit.
    ''' </summary>
    Public Overridable Function IncassoIvaDiff( _
            ByVal lConto As Integer, _
            ByVal strDesconto As String, _
            ByVal nRiga As Integer, _
            ByVal dImporto As Decimal, _
            ByVal strSegno As String, _
            ByVal bTestata As Boolean, _
            ByRef dtrT As DataRow, _
            Optional ByVal bCheckOnly As Boolean = False, _
            Optional ByVal dttTmpIvaEssDiff As DataTable = Nothing _
        ) As Boolean

        Dim dttConto As DataTable
        Dim n As Integer
        Dim oErr As NTSEventArgs
        Dim nIndice As Integer = 0

        n = 0
        dttConto = New DataTable
        Dim strCampoConto As String = ""
        Dim strDataIvaDiff As String = ""
        Dim nNumIvaDiff As Integer = 0
        Dim nRigaIvaDiff As Integer = 0
        oErr = Nothing

        Dim sWhere As String
        Dim oRowSaldi As DataRow

        Try

            If Not Me.nIvaDiff = 2 Then
                Return False
            End If

            'PULISCE I DATI DI TESTATA
            If Not bTestata Then

                dtrT("pn_ieddatregr") = System.DBNull.Value
                dtrT("pn_iednumregr") = 0
                dtrT("pn_iedrigaregr") = 0

                'ELIMINA IL VCRTIVA PER LA PARTITE, A ANCHE DIVERSO E B, CIOE' TIPO IVA DIFF = S
                If dtrT.Table.Columns.Contains("xx_tipoivadiff") Then
                    dtrT("xx_tipoivadiff") = ""
                    sWhere = "xx_dataivadiff=" & CDataSQL(NTSCDate(dtrT("pn_datreg"))) & _
                             " AND xx_numivadiff=" & NTSCInt(dtrT("pn_numreg")) & _
                             " AND xx_rigaivadiff=" & NTSCInt(dtrT("pn_riga")) & _
                             " AND xx_tipoivadiff=" & CStrSQL("S")
                    ' Select runs again on each pass because the deleted row drops out of the
                    ' result, so the loop stops once no generated type-S row for this source row
                    ' is left. AcceptChanges then removes the deleted rows from the table.
                    While Me.dsShared.Tables("PRINOT").Select(sWhere).Length > 0
                        dsShared.Tables("PRINOT").Select(sWhere)(0).Delete()
                    End While
                    dsShared.Tables("PRINOT").AcceptChanges()
                End If
            End If

            If lConto = 0 Then
                Return False
            End If

            If dImporto = 0 Then
                Return False
            End If

            'CAMPO CONTO IN BASE AL DARE AVERE
            If NTSCDec(dtrT("pn_dare")) > 0 Then
                strCampoConto = "3"
            Else
                strCampoConto = "1"
            End If

            'TESTO TIPO PARTITA, SE C VA AVANTI AGGIORNO IL CONTO, SE S ESCO 
            'DIRETTAMENTE
            oCldIedf.ValCodiceDb(lConto.ToString, strDittaCorrente, "ANAGRA", "N", "", dttConto)
            Dim strTipoConto As String = dttConto.Rows(0).Item("an_tipo").ToString()
            dttConto.Clear()

            ' Accounts whose an_tipo is S are not handled here.
            If strTipoConto = "S" Then
                Return False
            End If


            ' Drops any SALDI table left by an earlier call so that GetSaldiIvaDiff builds a fresh
            ' one. Exit For stops the index loop right after the collection shrinks.
            For nIndice = 0 To Me.dsShared.Tables.Count - 1
                If Me.dsShared.Tables(nIndice).TableName = "SALDI" Then
                    'PULIZIA saldi
                    dsShared.Tables(nIndice).Clear()
                    dsShared.Tables.Remove("SALDI")
                    Exit For
                End If
            Next


            'COSTRUISCE I SALDI
            oCldIedf.GetSaldiIvaDiff(strDittaCorrente, lConto, strDataIvaDiff, nNumIvaDiff, strSegno, dsShared)

            'CE VANNO TUTTE, QUELLE DELLA COMPENSAZIONE E QUELLE DELLE ALTRE FATTURE
            'SCORRE LE PARTITE DEL SALDO CONTO E CONTROLLA SE C'E' UNA FATTURA DI COMP
            'ECONOMICA CHE HA GENERATO IVA DI ESIGIBILITA DIFFERITA
            For nIndice = 0 To dsShared.Tables("SALDI").Rows.Count - 1

                oRowSaldi = dsShared.Tables("SALDI").Rows(nIndice)

                'CERCA SE PER QUESTA RIGA DEL SALDO C'E' IVA DIFFERITA REGISTRATA
                For n = 0 To dsShared.Tables("PRINOT").Rows.Count - 1
                    If NTSCDate(oRowSaldi("rx_datreg")) = NTSCDate(dsShared.Tables("PRINOT").Rows(n).Item("pn_ieddatregr")) And
                        NTSCInt(oRowSaldi("rx_numreg")) = NTSCInt(dsShared.Tables("PRINOT").Rows(n).Item("pn_iednumregr")) And
                        NTSCInt(oRowSaldi("rx_rigareg")) = NTSCInt(dsShared.Tables("PRINOT").Rows(n).Item("pn_iedrigaregr")) Then

                        'COPRE IL RESIDUO PARTITA, SI A TUTTO IN DARE E TUTTO IN AVERE
                        oRowSaldi("rx_residuo") = NTSCDec(oRowSaldi("rx_residuo")) -
                                (NTSCDec(dsShared.Tables("PRINOT").Rows(n).Item("pn_dare")) + NTSCDec(dsShared.Tables("PRINOT").Rows(n).Item("pn_avere")))
                    End If
                Next
                oRowSaldi = Nothing
            Next

            ' Only the first row of dttTmpIvaEssDiff is used to find the open item. For segno A
            ' the amount is negated before comparing, so an amount of -250 against a residual of
            ' 300 gives 250 <= 300 and returns True. Any one matching SALDI row is enough.
            If bCheckOnly Then

                'CONTROLLA SE L'IMPORTO E' COPERTO DAL RESIDUO DELLA PARTITA
                Dim rwCerca As DataRow
                Dim rwCercaRig() As DataRow

                rwCercaRig = dsShared.Tables("SALDI").Select("rx_datreg=" & CDataSQL(NTSCDate(dttTmpIvaEssDiff.Rows(0).Item("pn_ieddatregr"))) & " AND rx_numreg=" & NTSCLng(dttTmpIvaEssDiff.Rows(0).Item("pn_iednumregr")) & " AND rx_rigareg=" & NTSCLng(dttTmpIvaEssDiff.Rows(0).Item("pn_iedrigaregr")), "")

                For Each rwCerca In rwCercaRig

                    If strSegno = "A" Then
                        If NTSCDec(dImporto * -1) <= NTSCDec(rwCerca("rx_residuo")) Then
                            Return True
                        End If
                    Else
                        If NTSCDec(dImporto) <= NTSCDec(rwCerca("rx_residuo")) Then
                            Return True
                        End If
                    End If
                Next

                Return False
            End If

            'OCCORRE SELEZIONARE UN DOC SU CUI
            'RIPORTARE L'IVA DIFFERITA DI CUI STIAMO PROCESSANDO LA STORNATURA
            oErr = New NTSEventArgs("VISSELIVA:", "")
            Me.ThrowRemoteEvent(oErr)
            If oErr.RetValue = "" Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128098981727735048, "IVA ad esegibilità differita: ATTENZIONE: la causale prevede la selezione di una fattura." & vbCrLf & "Riaprire la schermata e selezionare un documento.")))

                dtrT("xx_errore") = strSellIvaDiffMan
                Me.dsShared.AcceptChanges()
                Me.CheckErrorRegIvaDiff(dtrT("pn_numreg").ToString(), dtrT("pn_datreg").ToString())
                Return False
            End If


            ' RetValue is expected as date|number|row. An answer with fewer than three parts
            ' throws, and the exception ends in the Catch below.
            strDataIvaDiff = oErr.RetValue.Split("|"c)(0)     '0=DATA
            nNumIvaDiff = NTSCInt(oErr.RetValue.Split("|"c)(1))     '1=NUMERO
            nRigaIvaDiff = NTSCInt(oErr.RetValue.Split("|"c)(2))   '2=RIGA


            dtrT("pn_ieddatregr") = NTSCDate(strDataIvaDiff)
            dtrT("pn_iednumregr") = nNumIvaDiff
            dtrT("pn_iedrigaregr") = nRigaIvaDiff
            ' The error is cleared before CheckErrorRegIvaDiff runs, so stale markers on sibling
            ' rows can be removed if no other row of the registration has a real error.
            dtrT("xx_errore") = ""

            Me.CheckErrorRegIvaDiff(dtrT("pn_numreg").ToString(), dtrT("pn_datreg").ToString())

            'GENERA LO STORNO DELL'IVA ESIGIBILITA DIFFERITA
            GeneraStronoIvaEsigDiff(dtrT)

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Selects every PRINOT row of the registration given by number and date. If any row has a real
    ''' error, every blank row gets the marker "errore - " so the whole registration is skipped.
    ''' Otherwise every row, markers included, is cleared. For example, errors "", "X" and "errore -
    ''' " turn the first row into "errore - ", while "errore - " and "" both become blank.
    ''' </summary>
    Public Overridable Sub CheckErrorRegIvaDiff(ByVal strNumreg As String, ByVal strDatreg As String)

        Try

            Dim dRowsSrcPrin() As DataRow = Me.dsShared.Tables("PRINOT").Select("pn_numreg=" & strNumreg & " AND pn_datreg=" & CDataSQL(NTSCDate(strDatreg)))
            Dim i As Integer
            Dim k As Integer
            Dim noEr As Boolean
            Dim j As Integer

            'SE DEVEVE SALTARE LA REGISTRAZIONE NON DEVE FARE LE RIGHE DI PRIMA NOTA 
            noEr = False

            For i = 0 To dRowsSrcPrin.Length - 1
                ' The marker itself does not count as an error, otherwise a registration would
                ' stay blocked after its only real error was cleared.
                If Not Trim(NTSCStr(dRowsSrcPrin(i).Item("xx_errore"))) = "" And Not NTSCStr(dRowsSrcPrin(i).Item("xx_errore")) = "errore - " Then
                    noEr = True
                    Exit For
                End If
            Next

            If Not noEr Then
                For k = 0 To dRowsSrcPrin.Length - 1
                    dRowsSrcPrin(k).Item("xx_errore") = ""
                Next

            Else
                For j = 0 To dRowsSrcPrin.Length - 1
                    If Trim(NTSCStr(dRowsSrcPrin(j).Item("xx_errore"))) = "" Then
                        dRowsSrcPrin(j).Item("xx_errore") = "errore - "
                    End If
                Next

            End If
            ' AcceptChanges commits pending changes in every table of dsShared, not only in these
            ' rows.
            Me.dsShared.AcceptChanges()

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    Public Overridable Function ControllaDateCompEconomica(ByRef dtrComp As DataRow) As Boolean
        'Controlla che la competenza economica sia valorizzata nella data o
        'che la data inizio competenza sia minore della data fine competenza. 
        Dim strCompEco As String

        Try

            ' ToUpper makes the flag test case-insensitive.
            strCompEco = NTSCStr(dtrComp("xx_accperi")).ToUpper()

            If strCompEco = "N" OrElse strCompEco = "V" Then
                Return True
            End If

            ' For flag S the start must be strictly before the end; equal dates fail.
            If strCompEco = "S" Then
                If NTSCDate(dtrComp("pn_datini")) < NTSCDate(dtrComp("pn_datfin")) Then
                    Return True
                End If

            Else

                ' Any other flag, blank included, passes only when start and end are equal and
                ' strictly between 1900-01-01 and 2099-12-31. Equal dates on either bound
                ' therefore return False.
                If (NTSCDate(dtrComp("pn_datini")) = NTSCDate(dtrComp("pn_datfin"))) And (NTSCDate(dtrComp("pn_datini")) > NTSCDate(New DateTime(1900, 1, 1))) And (NTSCDate(dtrComp("pn_datini")) < NTSCDate(New DateTime(2099, 12, 31))) Then
                    'gestisce il caso in cui i periodi di competenza siano empty
                    Return True
                End If

            End If

            Return False

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Returns False only when the row has a non-blank xx_flci and no detail row matches its date,
    ''' number and row. bCa is tested before bCa2, and when neither is set the row passes.
    ''' </summary>
    Public Overridable Function ControllaSeRigaConCADCCompilata(ByRef dtrComp As DataRow) As Boolean
        Dim sWhere As String

        Try
            ' RIGA CON CA-DC
            If NTSCStr(dtrComp("xx_flci")).Trim() <> "" Then
                If Me.bCa Then
                    sWhere = "pa_datreg = " & CDataSQL(NTSCDate(dtrComp("pn_datreg"))) & _
                              " AND pa_numreg = " & NTSCInt(dtrComp("pn_numreg")) & _
                              " AND pa_riga = " & NTSCInt(dtrComp("pn_riga"))
                    If Me.dsShared.Tables("PRIANAFULL").Select(sWhere).Length <= 0 Then
                        Return False
                    End If

                ElseIf Me.bCa2 Then
                    sWhere = "pa2_datreg = " & CDataSQL(NTSCDate(dtrComp("pn_datreg"))) & _
                              " AND pa2_numreg = " & NTSCInt(dtrComp("pn_numreg")) & _
                              " AND pa2_riga = " & NTSCInt(dtrComp("pn_riga"))
                    If Me.dsShared.Tables("PRIANA2FULL").Select(sWhere).Length <= 0 Then
                        Return False
                    End If
                End If
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' With bCa, the sum of pa_importoda over the matching PRIANAFULL rows must equal pn_dare, or
    ''' pn_avere when dare is zero. For example, avere 500 with details 200 and 300 passes. With no
    ''' detail rows the sum is 0, so it passes only for a zero amount.
    ''' </summary>
    Public Overridable Function ControllaImportoFraCgCa(ByRef dtrPrinot As DataRow) As Boolean
        'Controlla che l'importo inserito nella compensazione economica sia uguale
        'alla somma dei dettagli di C/Ctà se le righe dettaglio sono valorizzate.
        Dim dImporto As Decimal
        Dim dImpCa As Decimal
        Dim dtrCa As DataRow
        Dim dImpSomCa As Decimal
        Dim dImpSomSpese As Decimal
        Dim dImpSomGenerale As Decimal
        Dim dtrCa2 As DataRow
        Dim sWhere As String
 
        Try
            'Se la testata non è vuota e il dettaglio è attivo.
            If NTSCStr(dtrPrinot("xx_flci")).Trim() <> "" Then
                If Me.bCa Then
                    dImporto = 0
                    dImpCa = 0
                    sWhere = "pa_datreg = " & CDataSQL(NTSCDate(dtrPrinot("pn_datreg"))) & _
                              " AND pa_numreg = " & NTSCInt(dtrPrinot("pn_numreg")) & _
                              " AND pa_riga = " & NTSCInt(dtrPrinot("pn_riga"))
                    For Each dtrCa In Me.dsShared.Tables("PRIANAFULL").Select(sWhere)
                        dImporto = dImporto + NTSCDec(dtrCa.Item("pa_importoda"))
                    Next

                    'Prendo IMPORTO C/C compensazione
                    If NTSCDec(dtrPrinot("pn_dare")) <> 0 Then
                        dImpCa = NTSCDec(dtrPrinot("pn_dare"))
                    Else
                        dImpCa = NTSCDec(dtrPrinot("pn_avere"))
                    End If

                    If dImporto <> dImpCa Then
                        Return False
                    End If


                ElseIf Me.bCa2 Then

                    dImpSomCa = 0
                    dImpSomSpese = 0
                    dImpSomGenerale = 0
                    sWhere = "pa2_datreg = " & CDataSQL(NTSCDate(dtrPrinot("pn_datreg"))) & _
                              " AND pa2_numreg = " & NTSCInt(dtrPrinot("pn_numreg")) & _
                              " AND pa2_riga = " & NTSCInt(dtrPrinot("pn_riga"))
                    ' Rows with pa2_darave A add to dImpSomSpese and all other rows to dImpSomCa,
                    ' so each side is totalled separately.
                    For Each dtrCa2 In Me.dsShared.Tables("PRIANA2FULL").Select(sWhere)
                        If dtrCa2.Item("pa2_darave").ToString() = "A" Then
                            dImpSomSpese = dImpSomSpese + NTSCDec(dtrCa2.Item("pa2_importoda"))
                        Else
                            dImpSomCa = dImpSomCa + NTSCDec(dtrCa2.Item("pa2_importoda"))
                        End If
                    Next

                    'Prendo IMPORTO C/Ca
                    If NTSCDec(dtrPrinot("pn_dare")) <> 0 Then
                        dImpSomGenerale = NTSCDec(dtrPrinot("pn_dare"))
                    Else
                        dImpSomGenerale = NTSCDec(dtrPrinot("pn_avere"))
                    End If

                    ' Both totals must separately equal the row amount. For example, with an
                    ' amount of 500, totals of 500 and 500 pass, while 500 and 400 fail.
                    If dImpSomCa <> dImpSomGenerale Or dImpSomSpese <> dImpSomGenerale Then
                        Return False
                    End If
                End If
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

#End Region


End Class
