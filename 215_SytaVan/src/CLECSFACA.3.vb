' Builds and saves the detail rows of a document held in oCleBoll.dttEC, one row per call to
' ScriviRigaCreaDocumento. When i is 0 the row is filled from dtrRinnovi; for later calls it is
' filled mainly from dtrRighe. Every added row gets a ec_coddivi value and passes through the
' overridable ScriviRigaCreaDocumento_Pers hook before RecordSalva writes it. Calls with i > 0
' then run follow-up updates through oCldFaca. The rest of the class writes the GEFADI table and
' tracks edits: BeforeColUpdate and AfterColUpdate share the strPrevCelValue marker string and the
' bHasChanges flag, and they dispatch per-column handlers by reflection.
Imports System.Data.OleDb
Imports System.Reflection
Imports SytaVan.CLN__STD

Partial Public Class CLECSFACA
    Inherits CLE__BASN

    ''' <summary>
    ''' Adds one row to the end of oCleBoll.dttEC and saves it. nRiga is incremented on every call,
    ''' including calls that jump to salta and add no row. Returns False when AggiungiRigaCorpo,
    ''' InserisciAltreRigheMOVMAG, the _Pers hook or RecordSalva fails; in the last two cases the
    ''' new row is deleted first.
    ''' </summary>
    Public Overridable Function ScriviRigaCreaDocumento(ByVal i As Integer, ByRef nRiga As Integer, ByVal dtrRighe As DataRow, ByVal dtrRinnovi As DataRow) As Boolean
        Dim ds As DataSet = Nothing
        Dim dtT As New DataTable
        Dim strNumRifProf As String = ""
        ' Holds the row added by this call until RecordSalva succeeds, so the Catch block can tell
        ' whether an unsaved row must be deleted.
        Dim dtrNonSalvata As DataRow = Nothing

        Try

            Dim dtrNew As DataRow


            nRiga += 1

            ' strTmp is not a local variable, so it is cleared here to keep note text from an
            ' earlier call out of this row.
            strTmp = ""

            If i = 0 Then

                InserisciPrimaRigaMOVMAG(dtrRinnovi)


                ' The flag is True only while AggiungiRigaCorpo runs; the Finally block clears it
                ' again if the call throws or returns False.
                bAggiungiRigaCorpo = True
                If Not Me.oCleBoll.AggiungiRigaCorpo(False, strCodartTmp, nFase, 0, nDatiCausale, nDatiMagaz) Then
                    Return False
                End If
                bAggiungiRigaCorpo = False


                ' The row just added is taken to be the last row of dttEC, and every later write
                ' in this method uses that last index.
                dtrNew = Me.oCleBoll.dttEC.Rows(Me.oCleBoll.dttEC.Rows.Count - 1)
                dtrNonSalvata = dtrNew

                dtrNew("ec_magaz2") = 0
                dtrNew("ec_causale2") = 0

                ' A non-empty strDescrNew replaces the description and blanks ec_desint. Otherwise
                ' strDescr1 is used with Chr(230) turned into a space and Chr(240) removed, and
                ' strDescr2 goes to ec_desint only when bDescrizioneInDesint is set.
                If strDescrNew <> "" Then
                    dtrNew("ec_descr") = strDescrNew
                    dtrNew("ec_desint") = ""
                Else
                    'descrizione
                    dtrNew("ec_descr") = strDescr1.Replace(CType(Chr(230), String), " ").Replace(CType(Chr(240), String), "")
                    If bDescrizioneInDesint Then
                        dtrNew("ec_desint") = strDescr2.Replace(CType(Chr(230), String), " ").Replace(CType(Chr(240), String), "")
                    End If

                End If


                ' With strNoteNew, strDescr2 is placed in front of it only when strDescr2 is not
                ' blank and was not already used as ec_desint: for example, "A" and "B" give "A" &
                ' vbCrLf & "B". Without strNoteNew, the notes come from strDescr3 or strDescr2,
                ' with Chr(230) turned into a line feed and Chr(240) into a carriage return.
                If strNoteNew <> "" Then
                    If strDescr2.Trim <> "" And Not bDescrizioneInDesint Then
                        dtrNew("ec_note") = strDescr2 & vbCrLf & strNoteNew
                    Else
                        dtrNew("ec_note") = strNoteNew
                    End If
                Else

                    If bDescrizioneInDesint Then
                        strTmp = strDescr3
                    Else
                        strTmp = strDescr2
                    End If
                    strTmp = strTmp.Replace(Chr(230), Chr(10)).Replace(Chr(240), Chr(13))
                    If strTmp = Nothing Then
                        strTmp = ""
                    End If
                    dtrNew("ec_note") = strTmp

                End If

                ' For the first row both counter-account fields come only from dtrRinnovi.
                dtrNew("ec_controp") = dtrRinnovi("nnc_controp")
                dtrNew("ec_contocontr") = dtrRinnovi("nnc_contocontr")


                ' The unit of measure is copied from ec_ump, which AggiungiRigaCorpo has already
                ' filled, and dQuant is written to both ec_colli and ec_quant.
                dtrNew("ec_unmis") = dtrNew("ec_ump")
                dtrNew("ec_colli") = Me.dQuant
                dtrNew("ec_quant") = Me.dQuant

                ' bDatiTipobfScorporo decides whether the price is treated as net (ec_prezzo) or
                ' as including VAT (ec_preziva). The other column keeps the value
                ' AggiungiRigaCorpo gave it.
                If bDatiTipobfScorporo = False Then
                    dtrNew("ec_prezzo") = dPrezzoPrimaRiga
                Else
                    dtrNew("ec_preziva") = dPrezzoPrimaRiga
                End If

                ' A non-zero nCodeseClie overrides the VAT code of the source row.
                If nCodeseClie <> 0 Then
                    dtrNew("ec_codiva") = nCodeseClie
                Else
                    dtrNew("ec_codiva") = dtrRinnovi("nnc_codiva")
                End If

                dtrNew("ec_ricimp") = Me.strFlstat
                dtrNew("ec_provv") = Me.dProvv
                dtrNew("ec_flelab") = "N"
                dtrNew("ec_flcom") = "N"
                dtrNew("ec_provv2") = Me.dProvv2

                dtrNew("ec_codcfam") = Me.strCodcfam

                ' With bOpzFamDiRiga, ar_famprod from the ARTICO lookup replaces strCodcfam, but
                ' only when the lookup returns a row. dtT is reused further down for the TABTPBF
                ' lookup.
                If bOpzFamDiRiga Then

                    If Me.oCldFaca.ValCodiceDb(dtrNew("ec_codart").ToString, strDittaCorrente, "ARTICO", "S", "", dtT, "", "", "") Then
                        If dtT.Rows.Count > 0 Then
                            dtrNew("ec_codcfam") = dtT.Rows(0).Item("ar_famprod")
                        End If
                    End If

                End If

                dtrNew("ec_commeca") = dtrRinnovi("nnc_commeca")
                ' The empty Then branch leaves ec_codcena unset only when nnr_tpdetcan is "A" and
                ' nnc_codcena is 0; in every other case the value is copied. And evaluates both
                ' sides.
                If CLN__STD.NTSCStr(dtrRinnovi("nnr_tpdetcan")) = "A" And CLN__STD.NTSCInt(dtrRinnovi("nnc_codcena")) = 0 Then
                Else
                    dtrNew("ec_codcena") = dtrRinnovi("nnc_codcena")
                End If

                dtrNew("ec_vprovv") = Me.dVprovv
                dtrNew("ec_vprovv2") = Me.dVprovv2
                dtrNew("ec_ultagg") = Now
                dtrNew("ec_perqta") = Me.dPerqta

                dtrNew("ec_flkit") = Me.strFlkit

                dtrNew("ec_datini") = Me.strDatini
                dtrNew("ec_datfin") = Me.strDatfin

            Else
                ' For rows after the first, a failure here stops the call before any dttEC row is
                ' added.
                If Not InserisciAltreRigheMOVMAG(dtrRinnovi, dtrRighe) Then
                    Return False
                End If
                ' Rows are skipped in two cases: type "A" with dPrezzo 0, and any other type when
                ' bContrSinteticiNoDettRighe is set. Jumping to salta skips row creation, the hook
                ' and the save, but the i > 0 follow-up steps still run.
                If CLN__STD.NTSCStr(dtrRinnovi("nnr_tpdetcan")) = "A" And Me.dPrezzo = 0 Then
                    GoTo salta
                End If
                If CLN__STD.NTSCStr(dtrRinnovi("nnr_tpdetcan")) <> "A" And bContrSinteticiNoDettRighe Then
                    GoTo salta
                End If

                bAggiungiRigaCorpo = True
                If Not Me.oCleBoll.AggiungiRigaCorpo(False, strCodartTmp, nFase, 0, nDatiCausale, nDatiMagaz) Then
                    Return False
                End If
                bAggiungiRigaCorpo = False

                dtrNew = Me.oCleBoll.dttEC.Rows(Me.oCleBoll.dttEC.Rows.Count - 1)
                dtrNonSalvata = dtrNew
                dtrNew("ec_magaz2") = 0
                dtrNew("ec_causale2") = 0

                If Me.strDescrNew <> "" Then
                    'descrizione
                    dtrNew("ec_descr") = strDescrNew

                    dtrNew("ec_desint") = ""
                Else
                    'descrizione
                    dtrNew("ec_descr") = NTSCStr(strDescr1).Replace(CType(Chr(230), String), " ").Replace(CType(Chr(240), String), "")
                End If


                ' Here strNoteNew is used as it is, with no strDescr2 prefix.
                If strNoteNew <> "" Then
                    dtrNew("ec_note") = strNoteNew
                Else
                    strTmp = Replace(strDescr2, Chr(230), Chr(10))
                    strTmp = Replace(strTmp, Chr(240), Chr(13))
                    ' The VB Replace function returns Nothing for an empty input, so this turns
                    ' that result into "" before text is appended.
                    If strTmp = Nothing Then
                        strTmp = ""
                    End If
                    ' When bPrelevaCampoNoteDaRiga is set, text from dtrRighe is added after the
                    ' converted strDescr2.
                    If bPrelevaCampoNoteDaRiga Then strTmp &= Me.oCldFaca.PrelevaCampoNoteDaRiga(strDittaCorrente, dtrRighe)
                    dtrNew("ec_note") = strTmp
                End If

                dtrNew("ec_controp") = dtrRighe("nnr_controp")
                ' The row's nnr_contocontr is used when it is non-zero; otherwise the fallback is
                ' nnc_contocontr from dtrRinnovi. For example, 0 and 5 give "5". IIf evaluates
                ' both arguments.
                dtrNew("ec_contocontr") = NTSCStr(IIf(NTSCInt(dtrRighe("nnr_contocontr")) <> 0, dtrRighe("nnr_contocontr"), dtrRinnovi("nnc_contocontr")))


                dtrNew("ec_unmis") = dtrNew("ec_ump")
                dtrNew("ec_colli") = Me.dQuant
                dtrNew("ec_quant") = Me.dQuant

                If bDatiTipobfScorporo = False Then
                    dtrNew("ec_prezzo") = Me.dPrezzoRighe
                Else
                    dtrNew("ec_preziva") = Me.dPrezzoRighe
                End If

                If nCodeseClie <> 0 Then
                    dtrNew("ec_codiva") = nCodeseClie
                Else
                    ' The VAT code comes from the detail row here, while the first row takes it
                    ' from dtrRinnovi.
                    dtrNew("ec_codiva") = dtrRighe("nnr_codiva")
                End If

                dtrNew("ec_ricimp") = Me.strFlstat
                dtrNew("ec_provv") = Me.dProvv
                dtrNew("ec_flelab") = "N"
                dtrNew("ec_flcom") = "N"
                dtrNew("ec_provv2") = Me.dProvv2

                dtrNew("ec_codcfam") = Me.strCodcfam

                If bOpzFamDiRiga Then

                    If Me.oCldFaca.ValCodiceDb(dtrNew("ec_codart").ToString, strDittaCorrente, "ARTICO", "S", "", dtT, "", "", "") Then
                        If dtT.Rows.Count > 0 Then
                            dtrNew("ec_codcfam") = dtT.Rows(0).Item("ar_famprod")
                        End If
                    End If

                End If

                dtrNew("ec_commeca") = dtrRinnovi("nnc_commeca")
                If CLN__STD.NTSCStr(dtrRinnovi("nnr_tpdetcan")) = "A" And CLN__STD.NTSCInt(dtrRinnovi("nnc_codcena")) = 0 Then
                Else
                    dtrNew("ec_codcena") = dtrRinnovi("nnc_codcena")
                End If

                dtrNew("ec_vprovv") = Me.dVprovv
                dtrNew("ec_vprovv2") = Me.dVprovv2
                dtrNew("ec_ultagg") = Now
                dtrNew("ec_perqta") = Me.dPerqta

                dtrNew("ec_flkit") = Me.strFlkit

                dtrNew("ec_datini") = Me.strDatini
                dtrNew("ec_datfin") = Me.strDatfin


                ' A separate lookup, into dtT1, decides on serial tracking. When the article has
                ' ar_gestmatr "S" and the detail row has a nnr_matric, one MOVMATR row is added.
                ' It carries the new row's document keys, mma_rigaa 1 and the row quantity.
                Dim dtT1 As New DataTable

                If Me.oCldFaca.ValCodiceDb(dtrNew.Item("ec_codart").ToString, strDittaCorrente, "ARTICO", "S", "", dtT1, "", "", "") AndAlso Not dtT1 Is Nothing AndAlso dtT1.Rows.Count > 0 Then
                    If dtT1.Rows(0).Item("ar_gestmatr").ToString = "S" And Not NTSCStr(dtrRighe("nnr_matric")) = "" Then

                        Me.oCleBoll.dttMOVMATR.Rows.Add()

                        oCleBoll.dttMOVMATR.Rows(oCleBoll.dttMOVMATR.Rows.Count - 1)("codditt") = dtrNew("codditt")
                        oCleBoll.dttMOVMATR.Rows(oCleBoll.dttMOVMATR.Rows.Count - 1)("mma_tipork") = dtrNew("ec_tipork")
                        oCleBoll.dttMOVMATR.Rows(oCleBoll.dttMOVMATR.Rows.Count - 1)("mma_anno") = dtrNew("ec_anno")
                        oCleBoll.dttMOVMATR.Rows(oCleBoll.dttMOVMATR.Rows.Count - 1)("mma_serie") = dtrNew("ec_serie")
                        oCleBoll.dttMOVMATR.Rows(oCleBoll.dttMOVMATR.Rows.Count - 1)("mma_numdoc") = dtrNew("ec_numdoc")
                        oCleBoll.dttMOVMATR.Rows(oCleBoll.dttMOVMATR.Rows.Count - 1)("mma_riga") = dtrNew("ec_riga")
                        oCleBoll.dttMOVMATR.Rows(oCleBoll.dttMOVMATR.Rows.Count - 1)("mma_rigaa") = 1
                        oCleBoll.dttMOVMATR.Rows(oCleBoll.dttMOVMATR.Rows.Count - 1)("mma_quant") = dtrNew("ec_quant")
                        oCleBoll.dttMOVMATR.Rows(oCleBoll.dttMOVMATR.Rows.Count - 1)("mma_matric") = dtrRighe("nnr_matric")

                    End If
                End If

            End If


            ' This runs for the last dttEC row after either branch. ec_coddivi defaults to 0 and
            ' takes tb_coddivi from TABTPBF only when bit 128 of ModuliSupDittaDitt is set,
            ' TABPECA has tb_richdivi "S", and the header's et_tipobf is non-zero and is found.
            ' The And result is converted to Boolean, so any non-zero value counts as set.
            Me.oCleBoll.dttEC.Rows(Me.oCleBoll.dttEC.Rows.Count - 1)("ec_coddivi") = 0
            If (ModuliSupDittaDitt(strDittaCorrente) And 128) Then
                Me.oCldFaca.GetTabpeca(strDittaCorrente, ds)
                If ds.Tables("TABPECA").Rows.Count > 0 Then
                    If NTSCStr(ds.Tables("TABPECA").Rows(0).Item("tb_richdivi")) = "S" Then
                        If NTSCInt(Me.oCleBoll.dttET.Rows(0).Item("et_tipobf")) <> 0 And Me.oCldFaca.ValCodiceDb(NTSCStr(Me.oCleBoll.dttET.Rows(0).Item("et_tipobf")), strDittaCorrente, "TABTPBF", "N", "", dtT, "", "", "") Then
                            Me.oCleBoll.dttEC.Rows(Me.oCleBoll.dttEC.Rows.Count - 1)("ec_coddivi") = dtT.Rows(0).Item("tb_coddivi")
                        End If
                    End If
                End If
            End If

            ' The hook sees the row before it is saved. If it returns False the row is deleted and
            ' the call fails.
            If Not Me.ScriviRigaCreaDocumento_Pers(Me.oCleBoll.dttEC.Rows(Me.oCleBoll.dttEC.Rows.Count - 1), dtrRinnovi, dtrRighe) Then
                Me.oCleBoll.dttEC.Rows(Me.oCleBoll.dttEC.Rows.Count - 1).Delete()
                Return False
            End If


            ' Saves the last row by index. After a successful save dtrNonSalvata is cleared so the
            ' Catch block cannot delete a saved row.
            If Not Me.oCleBoll.RecordSalva(Me.oCleBoll.dttEC.Rows.Count - 1, False, Nothing) Then
                Me.oCleBoll.dttEC.Rows(Me.oCleBoll.dttEC.Rows.Count - 1).Delete()
                Return False
            End If
            dtrNonSalvata = Nothing

' Reached after a successful save or after one of the skip jumps.
salta:

            ' The follow-up updates run only for rows after the first, whether or not a row was
            ' written.
            If i > 0 Then


                ' strNumRifProf is empty when declared; it is passed here and later used as the
                ' fallback value in the NNMATRICS update.
                AggiungiRighePerScaglioni(NTSCInt(dtrRinnovi("nnc_conto")), nRiga, dtrRinnovi, dtrRighe, strNumRifProf)


                ' The NNMOVCTRA update receives both dPrezzoM and dPrezzo, and runs only when
                ' nDatiTipoStampa is 1.
                If nDatiTipoStampa = 1 Then
                    oCldFaca.UpdateNnmovctra(strDittaCorrente, dtrRinnovi, dtrRighe, Me.dPrezzoM, Me.dPrezzo)
                End If

                If nDatiTipoStampa = 1 Then
                    ' With bNuovoCalcoloContatori, the first NNMATRICS row for the detail row is
                    ' updated. It uses strDataRilTEMP when that is not blank, otherwise
                    ' strNumRifProf. When no NNMATRICS row exists the call still returns True.
                    If bNuovoCalcoloContatori Then
                        oCldFaca.GetNnmatrics(strDittaCorrente, dtrRighe, ds)
                        If ds.Tables("NNMATRICS").Rows.Count = 0 Then
                            Return True
                        End If
                        oCldFaca.UpdateNnmatrics(strDittaCorrente, ds.Tables("NNMATRICS").Rows(0), IIf(Me.strDataRilTEMP.Trim <> "", Me.strDataRilTEMP, strNumRifProf).ToString)
                    End If
                End If
            End If

            Return True


        Catch ex As Exception

            ' Any error removes the row added by this call if it was not yet saved. When the
            ' error-handling mode does not throw, the function returns its default False.
            If Not dtrNonSalvata Is Nothing Then dtrNonSalvata.Delete()

            If GestErrorCallThrow() Then

                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        Finally
            ' Clears the flag on every exit path, including early returns and exceptions.
            bAggiungiRigaCorpo = False
        End Try
    End Function

    ''' <summary>
    ''' Extension point called with the finished row just before it is saved. This version returns
    ''' True; an override can change the rows or return False to have the row discarded.
    ''' </summary>
    Public Overridable Function ScriviRigaCreaDocumento_Pers(ByRef dtrNew As DataRow, ByRef dtrRinnovi As DataRow, ByRef dtrRighe As DataRow) As Boolean
        Try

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
    ''' Writes the shared GEFADI table through ocldBase and clears bHasChanges only when the write
    ''' succeeds. When the error mode does not throw, an exception makes the function return False.
    ''' </summary>
    Public Overridable Function Salva(ByVal bDelete As Boolean) As Boolean
        Dim bRet As Boolean = False
        Try

            bRet = ocldBase.ScriviTabellaSemplice(strDittaCorrente, "GEFADI", dsShared.Tables("GEFADI"), "", "", "")

            If bRet Then Me.bHasChanges = False

            Return bRet

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then

                Throw New NTSException(CLN__STD.GestError(ex, Me, "", Me.oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", Me.oApp.InfoError, "", False)))
            End If

        End Try
    End Function


    ''' <summary>
    ''' Reports bHasChanges, which AfterColUpdate sets and a successful Salva clears.
    ''' </summary>
    Public ReadOnly Property RecordIsChanged() As Boolean
        Get
            Return bHasChanges
        End Get
    End Property


    ''' <summary>
    ''' Runs before a column changes. If the proposed value equals the current one, it records
    ''' "COLUMN;" in strPrevCelValue so AfterColUpdate can skip that column. Otherwise it validates
    ''' the cell and calls a public method named BeforeColUpdate_ plus the lower-case column name,
    ''' if one exists.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Try


            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                'se le due stringhe sono uguali usciamo senza effettuare controlli
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            ' A failed check raises an NTSException, which the Catch below passes through
            ' GestError, so the change is reported as an error.
            If Not CLN__STD.CheckCellaShort(e, strErrore) Then Throw New NTSException(strErrore)

            Dim NomeFunzione As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
            ' GetMethod with only a name finds public methods and is case-sensitive. For example,
            ' column "Descr" is looked up as "BeforeColUpdate_descr".
            Dim mi As MethodInfo = Me.GetType().GetMethod(NomeFunzione)
            If Not mi Is Nothing Then
                mi.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then

                Throw New NTSException(CLN__STD.GestError(ex, Me, "", Me.oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", Me.oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs after a column changes. If BeforeColUpdate left a marker for this column, one marker is
    ''' removed and nothing else happens. Otherwise the record is flagged as changed, a GRIAGG event
    ''' is raised, the row edit is ended and any AfterColUpdate_ method for the column is called.
    ''' </summary>
    Public Overridable Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try



            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                ' The removed length is the name length plus one, so the ";" goes too. For
                ' example, "DESCR;NOTE;" becomes "NOTE;" for column DESCR.
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                'se contiene la stringa significa che non era cambiato alcun dato e si esce senza effettuare i controlli
                Exit Sub
            Else
                bHasChanges = True
                ' The event text is the table name and the column name joined by "§".
                ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            End If

            e.Row.EndEdit()


            e.Row.EndEdit()


            Dim NomeFunzione As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            Dim mi As MethodInfo = Me.GetType().GetMethod(NomeFunzione)
            If Not mi Is Nothing Then
                mi.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then

                Throw New NTSException(CLN__STD.GestError(ex, Me, "", Me.oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", Me.oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills ds with article data through oCldFaca and returns True. When the error mode does not
    ''' throw, an exception makes the function return False.
    ''' </summary>
    Public Overridable Function GetArticoD(ByRef ds As DataSet) As Boolean
        Try

            Me.oCldFaca.GetArticoD(strDittaCorrente, ds)
            Return True

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then

                Throw New NTSException(CLN__STD.GestError(ex, Me, "", Me.oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", Me.oApp.InfoError, "", False)))
            End If

        End Try
    End Function

    ''' <summary>
    ''' Fills ds through oCldFaca with the result of the trial-registration check for the current
    ''' company. Errors are handled the same way as in GetArticoD.
    ''' </summary>
    Public Overridable Function RegistrazioniDiProvaEsistenti(ByRef ds As DataSet) As Boolean
        Try
            Me.oCldFaca.RegistrazioniDiProvaEsistenti(strDittaCorrente, ds)
            Return True
        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow() Then

                Throw New NTSException(CLN__STD.GestError(ex, Me, "", Me.oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", Me.oApp.InfoError, "", False)))
            End If

        End Try
    End Function

End Class
