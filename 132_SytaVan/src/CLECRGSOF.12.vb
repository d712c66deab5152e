' Loads, prepares, reverts and saves an offer document held in a DataSet, passing all database
' work to oCldGsof. ApriOfferta loads the TESTOFF header and MOVOFF rows and applies column
' defaults. It then renames them to TESTA/CORPO with et_/ec_ prefixes and fills display-only
' description fields. ApriOffertaSTD then makes the DataSet the shared dsShared and attaches the
' column-change handlers. Opening checks and takes the document lock, which RipristinaOfferta and
' a successful SalvaOfferta release. SalvaOfferta validates, recomputes totals and payment due
' dates, saves through the data layer, and reacts to the coded messages it returns.
Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLDCRGSOF
Imports SytaVan.CLE__DOCE


Partial Public Class CLECRGSOF
    Inherits CLE__BASN

    ''' <summary>
    ''' Returns False when a rename, ApriOffertaSTD or the visibility check fails. It also returns
    ''' False when an exception is raised as a remote event rather than thrown. With lNumdoc = 0 it
    ''' returns after locking and colouring, so unbound columns and promotions are only added for an
    ''' existing document.
    ''' </summary>
    Public Overridable Function ApriOfferta(ByVal strDitta As String, ByVal bNew As Boolean, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lRevisione As Integer, ByRef ds As DataSet) As Boolean
        Dim bRet As Boolean = False
        Dim bLead As Boolean = False
        Dim strCodice As String = ""
        Dim drsdoc() As DataRow
        Dim drdoc As DataRow

        Dim strMsg As String = ""
        Dim nIndex As Integer = 0
        Dim dtt As New DataTable
        Dim dr As DataRow


        Try

            ' Set first because the default setters and every lookup below read strDittaCorrente.
            strDittaCorrente = strDitta 'vedi nota 29/04/2008

            ' bRet is only tested further down, so defaults and renames are still applied to
            ' whatever tables the data layer returned.
            bRet = oCldGsof.ApriOfferta(strDitta, bNew, strTipoDoc, nAnno, strSerie, lNumdoc, lRevisione, ds, nOrdrig)
            SetDefaultValueTestoff(ds)
            SetDefaultValueMovoff(ds)

            ' The customer account is read here, while the header table still has its TESTOFF name
            ' and td_ prefix.
            If ds.Tables("TESTOFF").Rows.Count > 0 Then
                lContoCF = CLN__STD.NTSCInt(ds.Tables("TESTOFF").Rows(0).Item("td_conto"))

                ' When td_codlead validates against LEADS, dttEt_conto holds the lead row. Its
                ' classification and language code are then used, while the agent and the other
                ' class are zeroed.
                bLead = oCldGsof.ValCodiceDb(ds.Tables("TESTOFF").Rows(0).Item("td_codlead").ToString, strDittaCorrente, _
                "LEADS", "N", strCodice, dttEt_conto)

                If bLead Then
                    If dttEt_conto.Rows.Count > 0 Then
                        lAgControp = 0
                        nClscan = CLN__STD.NTSCInt(dttEt_conto.Rows(0).Item("le_clascon"))
                        nClpran = 0
                        nTabling = CLN__STD.NTSCInt(dttEt_conto.Rows(0).Item("le_codling"))

                    End If
                End If
            End If

            ' The header and rows must use the TESTA/CORPO names that ApriOffertaSTD, the column
            ' handlers and the lock calls read. A failed rename aborts the open.
            If Not CLN__STD.CambiaPrefissoCampiDatatable(ds.Tables("TESTOFF"), "TESTOFF", "TESTA", "td_", "et_") Then
                Return False
            End If

            If Not CLN__STD.CambiaPrefissoCampiDatatable(ds.Tables("MOVOFF"), "MOVOFF", "CORPO", "mo_", "ec_") Then
                Return False
            End If

            ' The offer tables carry order-style date and number columns. These are renamed to the
            ' document names (et_datdoc, et_numdoc, ec_numdoc) that the TESTA/CORPO code reads.
            ds.Tables("TESTA").Columns("et_datord").ColumnName = "et_datdoc"
            ds.Tables("TESTA").Columns("et_numord").ColumnName = "et_numdoc"


            ds.Tables("CORPO").Columns("ec_numord").ColumnName = "ec_numdoc"


            ' Adding only when absent avoids a duplicate-column exception if the DataSet already
            ' carries the column.
            If Not ds.Tables("CORPO").Columns.Contains("backcolor_row") Then
                ds.Tables("CORPO").Columns.Add("backcolor_row", GetType(Integer))
            End If

            ' Every row starts at -1, and rows whose ec_flkit is "B" or "T" get the same other
            ' colour value. For example, a row with ec_flkit " " keeps -1.
            For Each dr In ds.Tables("CORPO").Rows
                dr("backcolor_row") = -1
                If NTSCStr(dr("ec_flkit")) = "B" Then
                    dr("backcolor_row") = -3604536
                End If
                If NTSCStr(dr("ec_flkit")) = "T" Then
                    dr("backcolor_row") = -3604536
                End If
            Next


            ' bNew here is the ByVal parameter, so the class field is untouched. Because of this,
            ' the check before loading promotions depends only on bModCCC.
            bNew = False '15/07/08 22436
            drsdoc = ds.Tables("CORPO").Select(Nothing, "ec_riga DESC") '24/03/2009 rif. 25143
            If Not bRet Then Return False

            If ds.Tables("TESTA").Rows.Count > 0 Then


                ' The text is replaced only when the account is non-zero and found in ANAGRACF.
                ' For example, account 1001 with description X becomes "Cliente '1001' - X".
                ds.Tables("TESTA").Rows(0).Item("xx_conto") = "Nessun Cliente associato a questo LEAD"
                If lContoCF <> 0 Then
                    If oCldGsof.ValCodiceDb(NTSCStr(lContoCF), strDittaCorrente, _
                        "ANAGRACF", "N", strCodice) Then
                        ds.Tables("TESTA").Rows(0).Item("xx_conto") = "Cliente '" & NTSCStr(lContoCF) & _
                        "' - " & NTSCStr(strCodice)

                    End If
                End If

                '06/03/2013 RIF. Sviluppos. 31348
                ds.Tables("TESTA").Rows(0).Item("xx_coddest") = "Nessuna destinazione associata a questo LEAD"

                ' A destination is resolved only when both a customer and a non-zero et_coddest
                ' exist. The customer is passed as a filter, so the code is looked up among that
                ' customer's destinations.
                If (lContoCF <> 0) And (NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_coddest")) <> 0) Then
                    If oCldGsof.ValCodiceDb(NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_coddest")), strDittaCorrente, _
                                   "DESTDIV", "N", strCodice, dtt, NTSCStr(lContoCF), "", "") Then
                        With dtt.Rows(0)
                            ' Joins name, address and locality with " - " and skips blank parts.
                            ' For example, name "Depot A", empty address and locality "Milan" give
                            ' "Depot A - Milan".
                            strCodice = NTSCStr(.Item("dd_nomdest")).Trim & _
                                  IIf(NTSCStr(.Item("dd_inddest")).Trim = "", "", " - " & NTSCStr(.Item("dd_inddest")).Trim).ToString & _
                                  IIf(NTSCStr(.Item("dd_locdest")).Trim = "", "", " - " & NTSCStr(.Item("dd_locdest")).Trim).ToString
                        End With

                        ds.Tables("TESTA").Rows(0).Item("xx_coddest") = "Destinazione '" & NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_coddest")) & _
                        "' - " & NTSCStr(strCodice)

                    End If
                End If
                ' Commits the description texts so they are not seen as pending edits of the
                ' header.
                ds.Tables("TESTA").AcceptChanges()

            End If

            ' This must run after the renames because it binds tables and handlers by the names
            ' TESTA and CORPO.
            If Not ApriOffertaSTD(ds) Then Return False

            If ds.Tables("TESTA").Rows.Count > 0 Then

                ' se il Documento era un LEAD valorizzo xx_lead
                Me.DescrizioneLead(NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_codlead")))

                ' If the visibility check fails, the open ends before any lock is checked or
                ' taken.
                If Not Accconf_CheckVis() Then Return False

                'Richiamo la Document lock
                DocumentLockCheck(dttET.Rows(0).Item("et_tipork").ToString, _
                                  NTSCInt(dttET.Rows(0).Item("et_anno")), _
                                  dttET.Rows(0).Item("et_serie").ToString, _
                                  NTSCInt(dttET.Rows(0).Item("et_numdoc")), _
                                  CInt(NTSCInt(dttET.Rows(0).Item("et_vers"))), strMsg)

                ' A non-blank strMsg from DocumentLockCheck means another operator already holds
                ' the document. With option -1 the user is only warned. With option 1 the document
                ' opens but cannot be saved.
                If strMsg.Trim <> "" Then

                    If nControllaConcorrenzaOggetti = -1 Then
                        ThrowRemoteEvent(New NTSEventArgs("", strMsg & vbCrLf & oApp.Tr(Me, 129176064247451172, "Potrebbe non essere possibile salvare il documento in apertura se il primo operatore apporterà delle modifiche." & vbCrLf & "Diversamente se modifichiamo il documento sarà il primo operatore a perdere il lavoro svolto.")))
                    End If

                    'Il settaggio di bDocumentLockNoSave provoca la SCRITTURA Label "Non sarà possibile salvare il documento in apertura."
                    If nControllaConcorrenzaOggetti = 1 Then
                        ' With this flag set, SalvaOfferta refuses to save or delete an existing
                        ' document.
                        bDocumentLockNoSave = True
                        ThrowRemoteEvent(New NTSEventArgs("", strMsg & vbCrLf & oApp.Tr(Me, 129176039613408203, "Non sarà possibile salvare il documento in apertura.")))
                    End If

                End If

                ' Con l'opz. nControllaConcorrenzaOggetti=1 impedisco il salvataggio del documento in apertura.
                ' In tal caso la DocumentLockCheck fatta sopra mi dà nel msg chi ha aperto per primo il documento
                ' e mi ha impedito di modificarlo (e quindi salvarlo); io a mia volta blocco il documento: cioè
                ' impedisco ad ogni altro operatore che voglia aprire "questo" documento di aprirlo e quindi modificarlo.

                If bDocumentLockNoSave Then
                    '    "Non sarà possibile salvare il documento in apertura."
                    ' NON faccio il  DocumentLockAdd e quindi il documento rimane aperto al primo operatore.
                Else

                    'causa rif. 19014
                    If nControllaConcorrenzaOggetti = 1 And bRiapriDocSuSalva Then DocumentLockRemove()

                    ' The lock key is tipork, year, series, number and version from the current
                    ' TESTA row. DocumentLockRemove in RipristinaOfferta or after a successful
                    ' save releases it.
                    DocumentLockAdd(dttET.Rows(0).Item("et_tipork").ToString, _
                                    NTSCInt(dttET.Rows(0).Item("et_anno")), _
                                    dttET.Rows(0).Item("et_serie").ToString, _
                                    NTSCInt(dttET.Rows(0).Item("et_numdoc")), _
                                    CInt(NTSCInt(dttET.Rows(0).Item("et_vers"))))

                End If

            End If

            ' dsShared is the same ds at this point, because ApriOffertaSTD assigned it.
            For Each drdoc In dsShared.Tables("CORPO").Rows
                ColoraCelle(drdoc)
            Next

            ' A new document is committed as loaded and returned without unbound columns or
            ' promotions.
            If lNumdoc = 0 Then 'Nuovo Documento
                ds.AcceptChanges()
                Return True
            End If


            AggiungiColonneUnbound(dsShared)

            ' Change tracking restarts only after the unbound columns are added, so their creation
            ' does not mark the header as modified.
            bHasChangesET = False
            ds.AcceptChanges()

            If (bNew = False) AndAlso bModCCC Then
                If ds.Tables("TESTA").Rows.Count > 0 Then
                    Me.CaricaPromozioni()
                    ColoraGrigliaPromozioni()
                End If
            End If

            Return True

        Catch ex As Exception

            ' The shared error pattern either rethrows as NTSException or raises the error as an
            ' event. In the event case the function falls through and returns False.
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If

        Finally
            ' The destination lookup table is released on every exit path, including early
            ' returns.
            dtt.Clear()
            dtt.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Makes ds the shared working DataSet and moves the edit handlers onto its TESTA and CORPO
    ''' tables. It also records the highest row number so new rows can continue from it.
    ''' </summary>
    Public Overridable Function ApriOffertaSTD(ByRef ds As DataSet) As Boolean 'CRGORIG


        Dim drsdoc() As DataRow = Nothing

        Try
            ResetVar()

            ' Handlers are detached from the previous DataSet first. Otherwise its tables would
            ' keep calling into this object, and reopening the same DataSet would fire each
            ' handler twice.
            If Not dsShared Is Nothing Then
                RemoveHandler dsShared.Tables("TESTA").ColumnChanging, AddressOf BeforeColUpdate_TESTA
                RemoveHandler dsShared.Tables("TESTA").ColumnChanged, AddressOf AfterColUpdate_TESTA
                RemoveHandler dsShared.Tables("CORPO").ColumnChanging, AddressOf BeforeColUpdate_CORPO
                RemoveHandler dsShared.Tables("CORPO").ColumnChanged, AddressOf AfterColUpdate_CORPO

            End If
            ' dttET and dttEC alias the shared tables. Saving, reverting and locking all read the
            ' header from dttET.Rows(0).
            dsShared = ds

            dttET = dsShared.Tables("TESTA")
            dttEC = dsShared.Tables("CORPO")

            AddHandler dsShared.Tables("TESTA").ColumnChanging, AddressOf BeforeColUpdate_TESTA
            AddHandler dsShared.Tables("TESTA").ColumnChanged, AddressOf AfterColUpdate_TESTA
            AddHandler dsShared.Tables("CORPO").ColumnChanging, AddressOf BeforeColUpdate_CORPO
            AddHandler dsShared.Tables("CORPO").ColumnChanged, AddressOf AfterColUpdate_CORPO


            bHasChangesET = False

            ' Sorting descending puts the highest ec_riga first. For example, rows 1, 2 and 5 give
            ' lCrighe = 5. lCrighe is not assigned here when the body has no rows.
            drsdoc = ds.Tables("CORPO").Select(Nothing, "ec_riga DESC") '24/03/2009 rif. 25143

            If drsdoc.Length > 0 Then lCrighe = NTSCInt(drsdoc(0).Item("ec_riga"))


            Return True

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If

        Finally

        End Try


    End Function

    ''' <summary>
    ''' Sets defaults on the TESTOFF columns before the rename, so new header rows start from these
    ''' values.
    ''' </summary>
    Public Overridable Sub SetDefaultValueTestoff(ByRef ds As DataSet)

        Dim strCodice As String = ""

        Try

            ' Database defaults are loaded first so that the assignments below override them.
            oCldGsof.SetTableDefaultValueFromDB("TESTOFF", ds)

            With ds.Tables("TESTOFF")

                .Columns("codditt").DefaultValue = strDittaCorrente
                .Columns("td_tipork").DefaultValue = "!"
                .Columns("td_serie").DefaultValue = " "
                ' Both the order date and the delivery date default to the current date, stored as
                ' its string form.
                .Columns("td_datord").DefaultValue = Date.Now.ToString
                .Columns("td_riferim").DefaultValue = System.DBNull.Value

                .Columns("td_datcons").DefaultValue = Date.Now.ToString
                .Columns("td_scorpo").DefaultValue = "N"

                ' New documents get the configured note text when it is non-blank, and an empty
                ' note otherwise.
                If Trim(strNoteNuoviDocumenti) <> "" Then
                    .Columns("td_note").DefaultValue = strNoteNuoviDocumenti
                Else
                    .Columns("td_note").DefaultValue = ""
                End If

                .Columns("td_flevas").DefaultValue = "N"
                .Columns("td_flstam").DefaultValue = "N"
                .Columns("td_porto").DefaultValue = ""
                .Columns("td_flspinc").DefaultValue = "N"
                .Columns("td_flboll").DefaultValue = "N"         '16-04-2008 inseriti rif. bug grave
                .Columns("td_confermato").DefaultValue = "N"
                .Columns("td_rilasciato").DefaultValue = "N"
                .Columns("td_banc1").DefaultValue = ""
                .Columns("td_banc2").DefaultValue = ""
                .Columns("td_ultagg").DefaultValue = IntSetDate("01/01/1900")
                .Columns("td_opnome").DefaultValue = oApp.User.Nome

                .Columns("td_codcfam").DefaultValue = " "

                .Columns("td_codcfam").DefaultValue = " "

                ' Each code default is paired with its looked-up description in the matching xx_
                ' display column.
                .Columns("td_tipobf").DefaultValue = nPeveTipobf

                oCldGsof.ValCodiceDb(nPeveTipobf.ToString, strDittaCorrente, "TABTPBF", "N", strCodice)
                .Columns("xx_tipobf").DefaultValue = strCodice

                .Columns("td_listino").DefaultValue = nPeveListin

                oCldGsof.ValCodiceDb(nPeveListin.ToString, strDittaCorrente, "TABLIST", "N", strCodice)
                .Columns("xx_listino").DefaultValue = strCodice


                ' The column is assigned twice, and the later assignment of the user name is the
                ' default that takes effect.
                .Columns("td_opnomeinc").DefaultValue = lCodorgaoperat
                .Columns("td_opnomeinc").DefaultValue = oApp.User.Nome

            End With

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Sets defaults on the MOVOFF row columns before the rename, again after loading database
    ''' defaults.
    ''' </summary>
    Public Overridable Sub SetDefaultValueMovoff(ByRef ds As DataSet)

        Try

            oCldGsof.SetTableDefaultValueFromDB("MOVOFF", ds)

            With ds.Tables("MOVOFF")

                .Columns("codditt").DefaultValue = strDittaCorrente
                .Columns("mo_tipork").DefaultValue = "!"
                .Columns("mo_serie").DefaultValue = " "
                .Columns("mo_codart").DefaultValue = " "
                .Columns("mo_datcons").DefaultValue = IntSetDate("01/01/1900")
                .Columns("mo_unmis").DefaultValue = ""
                .Columns("mo_descr").DefaultValue = ""
                ' New rows default to evasion flag "C", print flag "S" and a quantity factor of 1.
                .Columns("mo_flevas").DefaultValue = "C"
                .Columns("mo_note").DefaultValue = ""
                .Columns("mo_stasino").DefaultValue = "S"
                .Columns("mo_codcfam").DefaultValue = " "
                .Columns("mo_desint").DefaultValue = ""
                .Columns("mo_ump").DefaultValue = " "
                .Columns("mo_confermato").DefaultValue = "N"
                .Columns("mo_rilasciato").DefaultValue = "N"
                .Columns("mo_ultagg").DefaultValue = IntSetDate("01/01/1900")
                .Columns("mo_perqta").DefaultValue = 1
                .Columns("mo_flkit").DefaultValue = " "
                .Columns("mo_flprznet").DefaultValue = "N"
                .Columns("mo_flforf").DefaultValue = "N"
                .Columns("mo_umprz").DefaultValue = " "


            End With

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Discards the current edit. It deletes the document only when bNew is set, then releases the
    ''' lock and returns True.
    ''' </summary>
    Public Overridable Function RipristinaOfferta() As Boolean

        Try

            bHasChangesET = False

            If bNew Then ' Eliminazione documento già salvato (vedi Onleave)
                ' The document is removed by its full TESTA key, version included, through the
                ' data layer.
                oCldGsof.DeleteDocAllole(strDittaCorrente, dttET.Rows(0).Item("et_tipork").ToString, _
                                         NTSCInt(dttET.Rows(0).Item("et_anno")), _
                                         dttET.Rows(0).Item("et_serie").ToString, _
                                         NTSCInt(dttET.Rows(0).Item("et_numdoc")), True, _
                                         Nothing, NTSCInt(dttET.Rows(0).Item("et_vers")))
            End If

            DocumentLockRemove()
            Return True

        Catch ex As Exception

            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' strState "D" deletes the document, and any other state validates and saves it. Returns the
    ''' data-layer result, or False when a check fails or an exception is raised as an event.
    ''' </summary>
    Public Overridable Function SalvaOfferta(ByVal strState As String) As Boolean

        Dim bRet As Boolean = False
        Dim bOrdineChiuso As Boolean = False
        Dim strMsg As String = ""
        Dim strST_tipork As String = ""
        ' The previous timestamp is kept so it can be restored if the save fails or throws.
        Dim dtUltAgg As Date = NTSCDate(dttET.Rows(0).Item("et_ultagg"))
        Dim nCont As Integer = 0

        Try

            strST_tipork = dttET.Rows(0).Item("et_tipork").ToString

            'Salvataggio contemporaneo di un documento stesso documento
            If Not bNew Then
                ' These concurrency checks apply only to documents that already exist. A document
                ' opened under someone else's lock can only be reverted.
                If bDocumentLockNoSave Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129176049337099610, "Il documento non può essere modificato/cancellato perchè (come avvisato in apertura documento) un altro operatore lo aveva già in consultazione/modifica. E' possibile solo ripristinare")))
                    Return False
                End If

                If Not CheckTimeStamp(strState) Then
                    Return False
                End If
            End If

            If strState = "D" Then ' Eliminazione

                ' bOrdineChiuso is filled here and passed on to the data-layer save.
                If Not TestPreCancellaTestoff(bOrdineChiuso) Then Return False

            Else

                ' Header validation, pre-save checks and totals must all succeed before the due
                ' dates are rebuilt.
                If Not OkTestata() Then Return False

                If Not TestPreSalvaTestoff() Then Return False
                If Not CalcolaTotali() Then Return False

                ' All eight instalment slots are cleared first, so due dates from an earlier
                ' payment code cannot survive. With et_codpaga = 0 they stay empty.
                For nCont = 1 To 8
                    dttET.Rows(0).Item("et_tippaga_" & nCont.ToString) = 0
                    dttET.Rows(0).Item("et_datsca_" & nCont.ToString) = System.DBNull.Value
                    dttET.Rows(0).Item("et_impsca_" & nCont.ToString) = 0
                    dttET.Rows(0).Item("et_impscav_" & nCont.ToString) = 0
                Next

                If NTSCInt(dttET.Rows(0).Item("et_codpaga")) <> 0 Then
                    If Not CalcolaScadenzeStandard(False) Then Return False
                End If

            End If


            ' In revision mode the responsible operator becomes the current user, but only when
            ' the DuplicaAssegnaOpCorrente setting is non-zero.
            If nAggTipoAggiornamento = 2 Then ' Revisione
                If (NTSCInt(oCldGsof.GetSettingBus("BSCRGSOF", "Opzioni", ".", _
                                "DuplicaAssegnaOpCorrente", "0", " ", "0")) <> 0) Then
                    dttET.Rows(0).Item("et_opnomeinc") = oApp.User.Nome
                End If
            End If

            ' The header timestamp is updated before saving, which is why it is restored on
            ' failure.
            dttET.Rows(0).Item("et_ultagg") = Date.Now

            ' bInSalvataggio marks the data-layer call. The Finally block clears it even if the
            ' call throws.
            bInSalvataggio = True

            bRet = oCldGsof.SalvaOfferta(dsShared, strState, bOrdineChiuso, strMsg, _
                                         bNuovaOfferta, bNuovaRevisione, _
                                         bAggAnnullaOk, bNew, bProgrCambiato, _
                                         nAggTipoAggiornamento, lAggVersione, nAggAnno, strAggSerie, lAggNumord, lAggVers)

            bInSalvataggio = False

            ' On failure the old timestamp is put back, so a later retry starts from the stored
            ' value.
            If bRet Then
                bHasChangesET = False
            Else
                dttET.Rows(0).Item("et_ultagg") = dtUltAgg
            End If


            If strMsg <> "" Then
                ' A "*N*" prefix means the number changed during the save. The prefix is stripped
                ' and the number is applied again through CambiaNumdoc before the message is
                ' shown.
                If strMsg.Substring(0, 3) = "*N*" Then
                    strMsg = strMsg.Substring(3)
                    CambiaNumdoc(dsShared, NTSCInt(dttET.Rows(0).Item("et_numdoc")), "", 0, False, NTSCInt(dttET.Rows(0).Item("et_vers")))
                End If
                ' An "*E*" message is replaced by a fixed text saying the document to create
                ' already exists.
                If strMsg.Substring(0, 3) = "*E*" Then
                    strMsg = "Documento da creare già esistente"
                End If
                ThrowRemoteEvent(New NTSEventArgs("", strMsg))
            End If

            ' The lock is released only after a successful save, so a failed save keeps the
            ' document locked for a retry.
            If bRet Then
                DocumentLockRemove()
            End If

            Return bRet


        Catch ex As Exception

            ' The old timestamp is also restored when the save throws.
            dttET.Rows(0).Item("et_ultagg") = dtUltAgg


            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If

        Finally
            bInSalvataggio = False
        End Try

    End Function

End Class
