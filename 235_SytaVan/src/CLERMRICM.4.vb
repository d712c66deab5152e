' Each method here works on the MOVPIC table of the caller's DataSet and hands database work to
' oCldRicm, reloading the DataSet through LeggiRicm after any split so the screen sees the new
' rows. AggiungiNuovoArticolo adds an unlisted article as a new row with its own pallet id.
' SalvaRicm checks the rows, splits partly checked rows when bGeneriche is set, saves only added
' or modified rows, and then calls SpezzaDopoRiscontro. The shared bInDuplica flag is raised while
' rows are being added, and SalvaRicm does nothing while it is up. In every method, an exception
' that GestErrorCallThrow does not rethrow is reported as an event, and the function then returns
' False.
Imports SytaVan.CLN__STD

Partial Public Class CLERMRICM
    Inherits CLE__BASE

    ''' <summary>
    ''' Asks the user before adding, so a "NO" answer leaves the DataSet untouched and returns
    ''' False. dttArtico must hold at least one row, because only Rows(0) is read. dtrRow receives
    ''' the article's open rows, ordered by pallet id.
    ''' </summary>
    Public Overridable Function AggiungiNuovoArticolo(ByVal strArtico As String, _
                                                        ByVal dttArtico As DataTable, _
                                                        ByVal dsRicm As DataSet, _
                                                        ByVal strLottogs1 As String, _
                                                        ByVal lLottoGS1 As Integer, _
                                                        ByVal strTaglia As String, _
                                                        ByRef dtrRow() As DataRow) As Boolean
        Dim dttMP As New DataTable
        Dim lCommessa As Integer = 0
        Dim evMessage As NTSEventArgs
        Try
            ThrowRemoteEvent(New NTSEventArgs("SUONOERR", ""))
            evMessage = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 129726514271664573, _
                                        "L'articolo '|" + strArtico + "|' non è presente nella " + _
                                        "lista." + vbCrLf + "Aggiungerlo?"))
            ThrowRemoteEvent(evMessage)
            If evMessage.RetValue <> "YES" Then
                Return False
            End If

            ' Fills dttMP with the keys for the new row (mp_idpick, mp_rigapick, mp_riga) and the
            ' warehouse (tm_magaz); if this fails, nothing is added.
            If Not oCldRicm.ChiaveNuovoArt(strDittaCorrente, dtrEstremi, dttMP) Then
                Return False
            End If
            ' Articles with ar_gescomm = "S" need an order number. The prompt repeats until
            ' ValCodiceDb accepts the number against COMMESS, while a blank or zero answer cancels
            ' the whole addition.
            If CLN__STD.NTSCStr(dttArtico.Rows(0)("ar_gescomm")) = "S" Then
                Do While True
                    'Chiedo la commessa:
                    evMessage = New NTSEventArgs("INPUTBOXNUM", _
                                    "Indicare la commessa del nuovo articolo")
                    ThrowRemoteEvent(evMessage)
                    If evMessage.RetValue.Trim = "" OrElse CLN__STD.NTSCInt(evMessage.RetValue) = 0 Then
                        Return False
                    End If
                    If oCldRicm.ValCodiceDb(evMessage.RetValue, strDittaCorrente, "COMMESS", "N", "", Nothing, "", "", "") Then
                        lCommessa = CLN__STD.NTSCInt(evMessage.RetValue)
                        Exit Do
                    End If
                Loop
            End If
            ' Raised before the row is added so that SalvaRicm returns without saving the
            ' half-filled row; it is lowered again at the end and in the Catch.
            bInDuplica = True
            ' An empty object array adds a row with default values, and the With block then fills
            ' that last row.
            dsRicm.Tables("MOVPIC").Rows.Add(New Object() {})
            With dsRicm.Tables("MOVPIC").Rows(dsRicm.Tables("MOVPIC").Rows.Count - 1)
                .Item("codditt") = strDittaCorrente
                .Item("mp_idpick") = dttMP.Rows(0)("mp_idpick")
                .Item("mp_rigapick") = dttMP.Rows(0)("mp_rigapick")
                .Item("mp_riga") = dttMP.Rows(0)("mp_riga")
                .Item("mp_codart") = dttArtico.Rows(0)("ar_codart")
                .Item("mp_ump") = dttArtico.Rows(0)("ar_unmis")
                .Item("mp_unmis") = dttArtico.Rows(0)("ar_unmis")
                ' 9999 is entered for the expected quantity and packages, with nothing checked yet
                ' (riscr 0), so the row stays open for the check.
                .Item("mp_quant") = 9999
                .Item("mp_quantriscr") = 0
                .Item("mp_colli") = 9999
                .Item("mp_colliriscr") = 0
                ' Lot fields are written only when a lot code was read; otherwise they keep their
                ' defaults.
                If strLottogs1.Length > 0 Then
                    .Item("mp_codalflot") = strLottogs1
                    .Item("mp_lotto") = lLottoGS1
                End If
                .Item("mp_flcompl") = "N"
                .Item("mp_matric") = " "
                .Item("mp_tctaglia") = strTaglia
                .Item("mp_tcindtagl") = dttArtico.Rows(0)("ar_codtagl")
                .Item("mp_mxtipork") = dtrEstremi("tm_tipork")
                .Item("mp_mxanno") = dtrEstremi("tm_anno")
                .Item("mp_mxserie") = dtrEstremi("tm_serie")
                .Item("mp_mxnumdoc") = dtrEstremi("tm_numdoc")
                .Item("mp_mxriga") = 0

                ' Takes a number from the "UC" series with LegNuma and stores it back with AggNuma
                ' before building the pallet id. For example, number 123 with lUdC = 9 gives
                ' mp_idpall "8000000123".
                Dim lNumdoc As Integer = oCldRicm.LegNuma(strDittaCorrente, "UC", "", 0, True)
                oCldRicm.AggNuma(strDittaCorrente, "UC", "", 0, lNumdoc, True, False, "", Nothing)
                .Item("mp_idpall") = "8" & lNumdoc.ToString.PadLeft(lUdC, "0"c)
                .Item("mm_magaz") = dttMP.Rows(0)("tm_magaz")
                .Item("ar_gesubic") = dttArtico.Rows(0)("ar_gesubic")
                .Item("ar_ubicaz") = dttArtico.Rows(0)("ar_ubicaz")
                .Item("mp_commeca") = lCommessa

                'Assegno subito l'ubicazione
                AssegnaUbicazione(dsRicm.Tables("MOVPIC").Rows(dsRicm.Tables("MOVPIC").Rows.Count - 1))

                'Aggiorno la tabella dell'UDC
                oCldRicm.CreaUdC(strDittaCorrente, dsRicm.Tables("MOVPIC").Rows(dsRicm.Tables("MOVPIC").Rows.Count - 1))
            End With

            ' Doubling single quotes keeps an article code such as O'K valid inside the Select
            ' filter string.
            dtrRow = dsRicm.Tables("MOVPIC").Select("mp_codart = '" & Replace(strArtico, "'", "''") & "' AND (mp_flcompl = 'N')", "mp_idpall")

            bInDuplica = False

            Return True
        Catch ex As Exception
            bInDuplica = False
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Splits the pallet strIDPall by dQta on the database, then reloads dsRicm. The caller's
    ''' DataSet is replaced only when both steps succeed.
    ''' </summary>
    Public Overridable Function Spezza(ByVal strIDPall As String, _
                                       ByVal dQta As Decimal, _
                                       ByVal dtrEstremi As DataRow, _
                                       ByRef dsRicm As DataSet) As Boolean
        Try

            If Not oCldRicm.Spezza(strDittaCorrente, strIDPall, dQta, lUdC) Then
                Return False
            End If

            If Not oCldRicm.LeggiRicm(strDittaCorrente, "", dtrEstremi, dsRicm) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Same as Spezza, but the split is found by picking id and line number rather than by pallet
    ''' id.
    ''' </summary>
    Public Overridable Function SpezzaDaRiga(ByVal lIDPick As Integer, _
                                              ByVal lRiga As Integer, _
                                              ByVal dQta As Decimal, _
                                              ByVal dtrEstremi As DataRow, _
                                              ByRef dsRicm As DataSet) As Boolean
        Try

            If Not oCldRicm.SpezzaDaRiga(strDittaCorrente, lIDPick, lRiga, dQta) Then
                Return False
            End If

            If Not oCldRicm.LeggiRicm(strDittaCorrente, "", dtrEstremi, dsRicm) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' bSalvato is set to True only when some row was actually sent to oCldRicm.SalvaRicm and the
    ''' later split also succeeded. With no changed rows, it returns True and leaves bSalvato as it
    ''' was.
    ''' </summary>
    Public Overridable Function SalvaRicm(ByRef bSalvato As Boolean, ByRef dsRicm As DataSet) As Boolean
        Try
            'Scorro tutta la tabella per vedere se ci sono ancora quantità da riscontrare
            Dim dtrMovimenti() As DataRow
            Dim dtrT As DataTable
            ' A save request that arrives while rows are being added or duplicated is ignored and
            ' reported as success.
            If bInDuplica Then Return True

            If Not TestPreSalvaRicm(dsRicm) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128885774092187500, "Ubicazione non valida.")))
                Return False
            End If

            ' The loop runs backwards from the last original row, so rows appended by the split
            ' are never visited again. For mp_quant 10, mp_quantriscr 4, mp_colli 5 and
            ' mp_colliriscr 2, the copy gets quant 6, colli 3, checked values 0 and a blank
            ' pallet. The original keeps quant 4 and colli 2 and is marked complete ("S"). A row
            ' is split only if it is partly checked (0 < riscr < quant).
            If bGeneriche = True Then 'Con le generiche blocco sempre
                bInDuplica = True
                For lCont As Integer = dsRicm.Tables("MOVPIC").Rows.Count - 1 To 0 Step -1
                    With dsRicm.Tables("MOVPIC").Rows(lCont)
                        If CLN__STD.NTSCDec(.Item("mp_quant")) > CLN__STD.NTSCDec(.Item("mp_quantriscr")) _
                             And CLN__STD.NTSCDec(.Item("mp_quantriscr")) > 0 Then
                            'duplica la riga senza scrivere su database
                            dsRicm.Tables("MOVPIC").Rows.Add(New Object() {})
                            ' ItemArray copies every column, including mp_riga, which is
                            ' renumbered below. The copy exists only in memory until the save.
                            dsRicm.Tables("MOVPIC").Rows(dsRicm.Tables("MOVPIC").Rows.Count - 1).ItemArray = .ItemArray
                            dsRicm.Tables("MOVPIC").Rows(dsRicm.Tables("MOVPIC").Rows.Count - 1)("mp_quant") = _
                                CLN__STD.NTSCDec(dsRicm.Tables("MOVPIC").Rows(dsRicm.Tables("MOVPIC").Rows.Count - 1)("mp_quant")) _
                                - CLN__STD.NTSCDec(dsRicm.Tables("MOVPIC").Rows(dsRicm.Tables("MOVPIC").Rows.Count - 1)("mp_quantriscr"))

                            dsRicm.Tables("MOVPIC").Rows(dsRicm.Tables("MOVPIC").Rows.Count - 1)("mp_colli") = _
                                CLN__STD.NTSCDec(dsRicm.Tables("MOVPIC").Rows(dsRicm.Tables("MOVPIC").Rows.Count - 1)("mp_colli")) _
                                - CLN__STD.NTSCDec(dsRicm.Tables("MOVPIC").Rows(dsRicm.Tables("MOVPIC").Rows.Count - 1)("mp_colliriscr"))

                            dsRicm.Tables("MOVPIC").Rows(dsRicm.Tables("MOVPIC").Rows.Count - 1)("mp_quantriscr") = 0
                            dsRicm.Tables("MOVPIC").Rows(dsRicm.Tables("MOVPIC").Rows.Count - 1)("mp_colliriscr") = 0
                            dsRicm.Tables("MOVPIC").Rows(dsRicm.Tables("MOVPIC").Rows.Count - 1)("mp_idpall") = " "

                            .Item("mp_quant") = .Item("mp_quantriscr")
                            .Item("mp_colli") = .Item("mp_colliriscr")
                            .Item("mp_flcompl") = "S"
                            ' MAX(mp_riga) is taken over a copy of the whole table, the new row
                            ' included. The new row still carries the original's number at that
                            ' point, so it gets the highest line number plus one.
                            dtrT = dsRicm.Tables("MOVPIC").Copy
                            dtrT.AcceptChanges()
                            dtrMovimenti = dtrT.Select("MAX(mp_riga) = mp_riga")
                            dsRicm.Tables("MOVPIC").Rows(dsRicm.Tables("MOVPIC").Rows.Count - 1)("mp_riga") = _
                                CLN__STD.NTSCInt(dtrMovimenti(0)("mp_riga")) + 1
                        End If
                    End With
                Next lCont
                bInDuplica = False
            End If
            ' Only rows added or modified since the last AcceptChanges are passed to the save.
            ' Unchanged rows are not sent.
            dtrMovimenti = dsRicm.Tables("MOVPIC").Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            If dtrMovimenti.Length <> 0 Then

                If Not oCldRicm.SalvaRicm(strDittaCorrente, dtrMovimenti, dsRicm) Then
                    Return False
                End If
                If Not SpezzaDopoRiscontro(dsRicm) Then
                    Return False
                End If
                bSalvato = True
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' The only change is to set a blank mp_lotto to 0 on added or modified rows. The method
    ''' returns True whenever no exception occurs.
    ''' </summary>
    Public Overridable Function TestPreSalvaRicm(ByVal dsRicm As DataSet) As Boolean
        Try
            Dim dtrMovimenti() As DataRow = dsRicm.Tables("MOVPIC").Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            Dim dtrT As New DataTable
            Dim lCont As Integer
            For lCont = 0 To dtrMovimenti.Length - 1
                With dtrMovimenti(lCont)
                    If CLN__STD.NTSCStr(dtrMovimenti(lCont)("mp_lotto")) = "" Then
                        dtrMovimenti(lCont)("mp_lotto") = 0
                    End If
                End With
            Next

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Rows that are partly checked are split on the database by the quantity still to be checked,
    ''' pallet by pallet. This happens only when the row has a serial number (mp_matric not blank)
    ''' or bSpezzaDopoRiscontro is set. For quant 10 and riscr 4, Spezza is called with 6.
    ''' </summary>
    Public Overridable Function SpezzaDopoRiscontro(ByRef dsRicm As DataSet) As Boolean
        Try
            'Scorro tutta la tabella per vedere se ci sono ancora quantità da riscontrare
            For lCont As Integer = dsRicm.Tables("MOVPIC").Rows.Count - 1 To 0 Step -1
                With dsRicm.Tables("MOVPIC").Rows(lCont)
                    If CLN__STD.NTSCDec(.Item("mp_quant")) > CLN__STD.NTSCDec(.Item("mp_quantriscr")) _
                        And CLN__STD.NTSCDec(.Item("mp_quantriscr")) > 0 And _
                        (CLN__STD.NTSCStr(.Item("mp_matric")).Trim <> "" Or bSpezzaDopoRiscontro) Then
                        If Not oCldRicm.Spezza(strDittaCorrente, CLN__STD.NTSCStr(.Item("mp_idpall")), _
                                               CLN__STD.NTSCDec(.Item("mp_quant")) - CLN__STD.NTSCDec(.Item("mp_quantriscr")), _
                                               lUdC) Then
                            Return False
                        End If
                        ' The reload uses the class field dtrEstremi, not a parameter. After each
                        ' split, dsRicm reflects the database, and the loop goes on over the
                        ' reloaded table.
                        If Not oCldRicm.LeggiRicm(strDittaCorrente, "", dtrEstremi, dsRicm) Then
                            Return False
                        End If
                    End If
                End With
            Next lCont
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Stores the scanned barcode together with the current date and time. Any failure in
    ''' oCldRicm.MemorizzaBC returns False.
    ''' </summary>
    Public Overridable Function MemorizzaBC(ByVal strBC As String, _
            ByVal strCodart As String, ByVal strUnmis As String, ByVal lFase As Integer) As Boolean
        Try
            Dim lOra As Integer = 0
            Dim dtDat As Date = Now.Date
            ' Packs the time as HHMMSS in one integer; 14:05:09 becomes 140509.
            lOra = Now.Second + Now.Minute * 100 + Now.Hour * 10000
            If Not oCldRicm.MemorizzaBC(strDittaCorrente, strBC, strCodart, lFase, strUnmis, lOra, dtDat) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Passes the request straight to oCldRicm.Riscontro, which fills dttRisc for the document in
    ''' dtrEstremi, and returns its result.
    ''' </summary>
    Public Overridable Function Riscontro(ByVal dtrEstremi As DataRow, ByRef dttRisc As DataTable) As Boolean
        Try
            Return oCldRicm.Riscontro(strDittaCorrente, dtrEstremi, dttRisc)

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
End Class
