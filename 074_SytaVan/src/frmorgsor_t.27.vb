' Saves the order document open in this child form, restores its edits, and can generate a
' withdrawal note from it. Salva validates the last control and asks the user to confirm. It then
' writes the document through oCleGsor and may store the final conditions. For "R" or "#"
' documents it calls CreaNota, and when CheckRiapriDocSuSalva asks for it, Salva reloads the same
' document into dsGsor and rebinds the controls. CreaNota copies the header fields from the form
' into a one-row table and hands it to an entity that is loaded at run time. The MOTRANS instance
' id it reserves is released whatever the outcome.
Imports SytaVan.CLN__STD

Partial Public Class FRMORGSOR_T
    Inherits FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "

    ''' <summary>
    ''' Numeric editor whose integer value CreaNota copies into the "controp" column of the note
    ''' header.
    ''' </summary>
    Public WithEvents edEt_controp As SytaVan.NTSTextBoxNum

#End Region


    ''' <summary>
    ''' Returns True when the save went through, when there was nothing to save, or when the user
    ''' answered No to the three-way prompt. Returns False when a check or write fails, when the
    ''' user cancels, or when an exception is caught, because the function then ends without a
    ''' Return. nStampa is only passed on to CreaNota. bAllowCancel chooses between the
    ''' Yes/No/Cancel and the Yes/No prompt.
    ''' </summary>
    Public Overridable Function Salva(ByVal nStampa As Integer, ByVal bAllowCancel As Boolean) As Boolean
        Dim sErr As String
        Dim nFunz As String = "U"
        Dim bEseguoClick As Boolean
        Dim iRes As System.Windows.Forms.DialogResult

        ' Evaluated before the Try block. Its result decides both whether the document is reloaded
        ' at the end and whether the lock is kept when nothing changed.
        bEseguoClick = CheckRiapriDocSuSalva()

        Try
            ' CONTROLLO CHE LA CHIAVE PRIMARIA SIA VALORIZZATA
            If edNumDoc.Enabled Then Return True

            ValidaLastControl() ' *** 201010 ***

            Me.Cursor = Cursors.WaitCursor
            ' Sets the header-changed flag for an existing document even if nothing was edited, so
            ' RecordIsChanged is asked with that flag already set. New documents are left to their
            ' own change state.
            If oCleGsor.bSalvaAncheSeNonModificato And Not oCleGsor.bNew Then
                oCleGsor.bHasChangesET = True
            End If
            If oCleGsor.RecordIsChanged Then
                ' The consistency check of the grid controls runs only when the record reports
                ' changes; a failing check aborts the save with False.
                If Not GctlControllaOutNotEqual() Then
                    Return False
                End If
            End If

            ' The first RecordSalva happens before any confirmation prompt, so a failure here
            ' stops the save without asking the user anything.
            If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then
                Return False
            End If

            ' Right after this, nFunz becomes "N" when the document is new, otherwise it stays
            ' "U". It is fixed before the prompt and the second RecordSalva, and it is the value
            ' passed to SalvaOrdine and tested at the end.
            Me.Cursor = Cursors.Default
            ' *** 20140401 - Se è nuova funzione, uso la lettera N in ScritturaOrdine
            If oCleGsor.bNew Then nFunz = "N"
            ' *** ---------------------------------------------------------------- ***

            If oCleGsor.bSalvaAncheSeNonModificato And Not oCleGsor.bNew Then
                ' The forced flag is set again before the second RecordIsChanged test, which
                ' decides whether the user is asked to confirm.
                oCleGsor.bHasChangesET = True
            End If

            If oCleGsor.RecordIsChanged Then
                ' With cancel allowed, No returns True without writing, and the reload and
                ' last-year setting below are skipped as well. Cancel returns False, so the caller
                ' can keep the form open.
                If bAllowCancel Then
                    iRes = oApp.MsgBoxInfoYesNoCancel_DefYes(oapp.tr(me,128776135234280000,"Salvo il documento?"))
                    If iRes = Windows.Forms.DialogResult.Cancel Then Return False
                    If iRes = Windows.Forms.DialogResult.No Then Return True
                Else
                    ' Without the cancel option, No is treated as a failed save and returns False.
                    iRes = oApp.MsgBoxInfoYesNo_DefYes(oapp.tr(me,127791958202656250,"Salvo il documento?"))
                    If iRes = Windows.Forms.DialogResult.No Then Return False
                End If

                If iRes = Windows.Forms.DialogResult.Yes Then
                    ' Promotions are recalculated before anything is written; a failure stops the
                    ' save after the user has already confirmed.
                    If Not RicalcoloPromozioni() Then Return False

                    Me.Cursor = Cursors.WaitCursor
                    ' *** NUOVO DOC TCO
                    If oCleGsor.bModTCO And oCleGsor.bAttivaRecentTCO And oCleGsor.bNew Then
                        ' For new documents with the TCO options active, the year and season codes
                        ' are remembered as recent values for the next document.
                        oMenu.SaveSettingBus("BSORGSOR", "RECENT", ".", "AnnoTCO", edEt_annotco.Text, " ", "NS.", "...", "...")
                        oMenu.SaveSettingBus("BSORGSOR", "RECENT", ".", "CodstagTCO", edEt_codstag.Text, " ", "NS.", "...", "...")
                    End If

                    ' Only a reminder: when the document is tied to a nonzero call number, the
                    ' user is told to update that call's spare parts by hand.
                    If oCleGsor.bModuloAS And Not NTSCInt(lbEt_codchia.Text) = 0 Then
                        oApp.MsgBoxInfo(oapp.tr(me,127791222092187500,"Qualora siano state modificate quantità e/o prezzi di riga" & vbCrLf & "ricordarsi di modificare opportunamente la parte 'Ricambi'" & vbCrLf & "della Chiamata n.|'" & lbEt_codchia.Text & "'|."))
                    End If

                    ' The record is written a second time, now after the promotions recalculation,
                    ' so recalculated rows are included.
                    If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then
                        Return False
                    End If

                    ' Accepting the changes of dttEC clears its row states once the record write
                    ' has succeeded.
                    oCleGsor.dttEC.AcceptChanges()

                    ' *** 20140401
                    If Not oCleGsor.SalvaOrdine(nFunz) Then
                        ' When SalvaOrdine fails, the number box is reset from the et_numdoc value
                        ' held in the TESTA row before the method returns False.
                        edNumDoc.Text = NTSCInt(dsGsor.Tables("TESTA").Rows(0)("et_numdoc")).ToString
                        Return False
                    End If
                    ' ***

                    GctlSaveConfigGrid()

                    If oCleGsor.bSalvaCondizioniFinali Then
                        ' Final conditions are saved for every document type except "H" documents
                        ' where bTerzista is False. A failure there aborts with False.
                        If Not (dsGsor.Tables("TESTA").Rows(0)(("et_tipork")).ToString = "H" And Not oCleGsor.bTerzista) Then
                            If Not SalvaCondizioniFinali() Then
                                Return False
                            End If
                        Else
                            ' Here only "H" documents without bTerzista remain. They get an error
                            ' message, but the save still continues and can return True.
                            If dsGsor.Tables("TESTA").Rows(0)(("et_tipork")).ToString = "H" Then
                                oApp.MsgBoxErr(oapp.tr(me,128673202256562500,"Attenzione!" & vbCrLf & vbCrLf & "La funzionalità di salvataggio delle condizioni particolari è abilitata solo sui carichi di produzioni da terzisti e non interni."))
                            End If
                        End If

                    End If


                    If dsGsor.Tables("TESTA").Rows(0)(("et_tipork")).ToString = "R" Or dsGsor.Tables("TESTA").Rows(0)(("et_tipork")).ToString = "#" Then
                        ' A note is created only when at least one dttEC row has a positive
                        ' xxo_qtadaass. A failed CreaNota shows an error but does not make Salva
                        ' fail.
                        If oCleGsor.dttEC.Select("xxo_qtadaass > 0").Length > 0 Then
                            If Not CreaNota(nStampa) Then
                                oApp.MsgBoxErr(oapp.tr(me,128534304950636216,"Si è verificato un errore nella generazione automatica della Nota di prelievo dall'Impegno cliente. Riaprire l'Impegno cliente, inserire i dati eventualmente mancanti, riassegnare le quantità quindi salvare l'Impegno."))
                            End If
                        End If
                    End If
                End If
            Else

                ' If RecordIsChanged
                If Not bEseguoClick Then
                    ' With no changes and no reload pending, the document lock is released and the
                    ' grid layout saved. When a reload follows, the lock is left in place.
                    oCleGsor.DocumentLockRemove()

                    GctlSaveConfigGrid()
                End If

            End If

            ' *** 20140108 
            ' *** BISOGNA FARE UN RIPOSIZIONAMENTO SUL DOCUMENTO 

            If bEseguoClick Then

                ' The form is switched to state 1 and all bindings are cleared before dsGsor is
                ' refilled, so the controls are never bound to a half-loaded dataset.
                SetStato(1, False)

                GctlSetVisEnab(tlbNuovoOrdineDaPrec, False)

                NTSFormClearDataBinding(Me)

                ' Riposizionamento sul documento

                If Not oCleGsor.ApriOrdine(DittaCorrente, False, cbTipoDoc.SelectedValue.ToString, NTSCInt(edAnnoDoc.Text), edSerieDoc.Text, NTSCInt(edNumDoc.Text), dsGsor) Then
                    ' The reload uses the key currently shown in the type, year, series and number
                    ' controls; if ApriOrdine fails, Salva returns False even though the write
                    ' already happened.
                    Return False
                End If

                ' Header and row tables are rebound to their data connectors and the grid in the
                ' same way as for a freshly opened document, then Bindcontrols hooks the edit
                ' controls to them.
                dcGsor.DataSource = dsGsor.Tables("TESTA")
                dcGsor.MoveFirst()

                dcGsorRighe.DataSource = dsGsor.Tables("CORPO")
                grRighe.DataSource = dcGsorRighe

                Bindcontrols()

                NumeroPost()

                ' Accepting the changes after NumeroPost makes the reloaded data the clean
                ' baseline, so the next save starts with no pending edits.
                dsGsor.AcceptChanges()

                ' From here on the document counts as existing; the rows tab is selected and the
                ' cursor placed on the last row.
                oCleGsor.bNew = False
                tsGsor.SelectedTabPageIndex = 1
                grRighe.Focus()
                grvRighe.MoveLast()
            End If


            ' Reached for a new document whether or not changes were written, except when the
            ' prompt returned early; it stores the year of the last new document.
            If nFunz = "N" Then
                oMenu.SaveSettingBus("BNORGSOR", "Recent", ".", "LastDocNewAnno", edAnnoDoc.Text, " ", "NS.", "...", "...")

            End If

            Return True

        Catch exc As Exception
            ' GestError reports and logs the exception; the function then returns the Boolean
            ' default, False.
            sErr = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Returns True when no document is being edited or after the user confirms and Ripristina
    ''' runs. Returns False on No or on an exception. The result of Ripristina itself is not
    ''' checked.
    ''' </summary>
    Public Overridable Function RipristinaDocumento() As Boolean

        Dim ris As DialogResult

        Try

            ' An enabled number box is handled as "no document open", so there is nothing to
            ' restore and the method succeeds silently.
            If edNumDoc.Enabled Then Return True

            ' conferma ripristino
            ris = oApp.MsgBoxInfoYesNo_DefYes(oapp.tr(me,127791958958281250,"Ripristinare le modifiche apportate al documento?"))
            Select Case ris
                Case Windows.Forms.DialogResult.No
                    Return False
                Case Windows.Forms.DialogResult.Yes
                    Me.Cursor = Cursors.WaitCursor
                    ' The wait cursor set just above is reset in Finally, even if Ripristina
                    ' throws.
                    Ripristina()
            End Select

            Return True

        Catch exc As Exception
            Dim sErr As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Function
    ''' <summary>
    ''' Builds a one-row header table from the form controls and passes it to the note-creation
    ''' entity. It then prints the note when the row's stampala flag is set. It returns False when
    ''' MOTRANS cannot be written, the entity cannot be created or initialised, or an exception is
    ''' caught.
    ''' </summary>
    Public Overridable Function CreaNota(ByVal nStampa As Integer) As Boolean
        Dim oCleGnNo As SytaVan.CLEORGNNO = Nothing
        Dim nInst As Integer = 0

        Try
            ' tabella degli ordini d'acquisto da creare
            dttGnno = New System.Data.DataTable

            ' Prende il defualt per l'installazione dai parametri
            nInst = oMenu.GetTblInstId("MOTRANS", False)

            ' The reserved instance id is passed to ScriviMotransPerCreaNota and later written
            ' into liimotrans, so both sides refer to the same MOTRANS instance.
            If Not oCleGsor.ScriviMotransPerCreaNota(nInst) Then
                Return False
            End If

            Dim sErr As String = ""
            Dim obj As Object = Nothing

            ' The entity is created at run time from the BEORGNNO component; on failure the error
            ' text collected in sErr is shown and no note is made.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNORGSOR", "BEORGNNO", obj, sErr, False, "", "") Then
                oApp.MsgBoxErr(oapp.tr(me,128697675491029481,"ERRORE in fase di creazione Entity:" & vbCrLf & "|" & sErr & "|"))
                Return False
            End If

            oCleGnNo = obj

            ' Events raised by the entity are routed to the form's GestisciEventiEntity handler
            ' before Init runs, so events from initialisation are not lost.
            AddHandler oCleGnNo.RemoteEvent, AddressOf GestisciEventiEntity

            If Not oCleGnNo.Init(oApp, oScript, oMenu.oCleComm, "", False, "", "") Then
                Return False
            End If

            ' definizione della tabella da inviare alla entity
            dttGnno.Columns.Add("conto", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("tipork", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("anno", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("serie", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("numord", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("datord", System.Type.GetType("System.DateTime"))
            dttGnno.Columns.Add("riferim", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("tipobf", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("datcons", System.Type.GetType("System.DateTime"))
            dttGnno.Columns.Add("codpaga", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("datapag", System.Type.GetType("System.DateTime"))
            dttGnno.Columns.Add("codagen", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("listino", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("controp", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("scont1", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("scont2", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("scopag", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("magaz", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("magaz2", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("bolli", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("speinc", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("speacc", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("speaccv", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("valuta", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("cambio", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("scorpo", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("acuradi", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("vettor", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("caustra", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("note", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("porto", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("coddest", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("coddest2", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("codese", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("codagen2", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("codaspe", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("aspetto", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("flspinc", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("flboll", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("pagato", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("abbuono", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("commeca", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("subcommeca", System.Type.GetType("System.String"))

            dttGnno.Columns.Add("codcena", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("coddivi", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("codcli", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("abi", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("cab", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("banc1", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("banc2", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("stampala", System.Type.GetType("System.Boolean"))
            dttGnno.Columns.Add("peveivainc", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("tipostampa", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("bolliv", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("speincv", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("pagatov", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("abbuonov", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("totomagv", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("speimb", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("speimbv", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("annotco", System.Type.GetType("System.Decimal"))
            dttGnno.Columns.Add("codstag", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("liimotrans", System.Type.GetType("System.String"))
            ' The nota_ columns are part of the schema but are not filled in this method, so they
            ' stay DBNull in the row sent to the entity.
            dttGnno.Columns.Add("nota_tipork", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("nota_anno", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("nota_serie", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("nota_numdoc", System.Type.GetType("System.Int32"))
            dttGnno.Columns.Add("cup", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("cig", System.Type.GetType("System.String"))
            dttGnno.Columns.Add("riferimpa", System.Type.GetType("System.String"))

            ' The table was just created, so Clear and AcceptChanges leave it empty; exactly one
            ' new row is then added and filled.
            dttGnno.Clear()
            dttGnno.AcceptChanges()
            dttGnno.Rows.Add(dttGnno.NewRow)

            With dttGnno.Rows(0)
                ' Numeric fields go through NTSCInt or NTSCDec and dates through NTSCDate, so
                ' every column gets a typed value rather than raw text.
                .Item("conto") = NTSCInt(edEt_conto.Text)
                ' The note's document type is always "R", regardless of whether the source
                ' document is "R" or "#".
                .Item("tipork") = "R"
                .Item("anno") = edAnnoDoc.Text
                .Item("serie") = edSerieDoc.Text
                ' The order number comes from the TESTA row, not from the number box, so it is the
                ' value held in the dataset after the save.
                .Item("numord") = NTSCInt(dsGsor.Tables("TESTA").Rows(0)("et_numdoc"))
                .Item("datord") = NTSCDate(edet_datdoc.Text)
                .Item("riferim") = edEt_riferim.Text
                .Item("tipobf") = NTSCInt(edEt_tipobf.Text)

                .Item("datcons") = NTSCDate(edEt_datcons.Text)

                .Item("codpaga") = NTSCInt(edEt_codpaga.Text)
                ' A payment date that is not a valid date becomes DBNull instead of a converted
                ' value; for example, empty text gives DBNull.
                .Item("datapag") = If(IsDate(edEt_datapag.Text), CObj(NTSCDate(edEt_datapag.Text)), DBNull.Value)
                .Item("codagen") = NTSCInt(edEt_codagen.Text)
                .Item("listino") = NTSCInt(edEt_listino.Text)
                .Item("controp") = NTSCInt(edEt_controp.Text)

                .Item("scont1") = NTSCDec(edEt_scont1.Text)
                .Item("scont2") = NTSCDec(edEt_scont2.Text)
                .Item("scopag") = NTSCDec(edEt_scopag.Text)
                .Item("magaz") = NTSCInt(edEt_magaz.Text)
                .Item("magaz2") = NTSCInt(edEt_magaz2.Text)
                .Item("bolli") = NTSCDec(edEt_bolli.Text)
                .Item("speinc") = NTSCDec(edEt_speinc.Text)
                .Item("speacc") = NTSCDec(edEt_speacc.Text)
                .Item("speaccv") = NTSCDec(edEt_speaccv.Text)
                .Item("valuta") = NTSCInt(edEt_valuta.Text)
                .Item("cambio") = NTSCDec(edEt_cambio.Text)
                ' Check boxes are stored as "S" or "N" strings.
                .Item("scorpo") = IIf(ckEt_scorpo.Checked, "S", "N")
                .Item("acuradi") = cbEt_acuradi.SelectedValue.ToString
                .Item("vettor") = NTSCInt(edEt_vettor.Text)
                .Item("caustra") = NTSCInt(edEt_caustra.Text)
                .Item("note") = NTSCStr(edEt_note.Text)
                .Item("porto") = NTSCStr(edEt_porto.Text)
                .Item("coddest") = NTSCInt(edEt_coddest.Text)
                .Item("coddest2") = NTSCInt(edEt_coddest2.Text)
                .Item("codese") = NTSCInt(edEt_codese.Text)
                .Item("codagen2") = NTSCInt(edEt_codagen2.Text)
                .Item("codaspe") = NTSCInt(edEt_codaspe.Text)
                .Item("aspetto") = edEt_aspetto.Text
                .Item("flspinc") = IIf(ckEt_flspinc.Checked, "S", "N").ToString
                .Item("flboll") = IIf(ckEt_flboll.Checked, "S", "N").ToString
                .Item("pagato") = NTSCDec(edEt_pagato.Text)
                .Item("abbuono") = NTSCDec(edEt_abbuono.Text)
                .Item("commeca") = NTSCInt(edEt_commeca.Text)
                .Item("subcommeca") = edEt_subcommeca.Text

                .Item("codcena") = NTSCInt(edEt_codcena.Text)
                .Item("coddivi") = NTSCInt(edEt_coddivi.Text)
                .Item("codcli") = NTSCInt(edEt_codcli.Text)
                .Item("abi") = NTSCInt(edEt_abi.Text)
                .Item("cab") = NTSCInt(edEt_cab.Text)
                .Item("banc1") = edEt_banc1.Text
                .Item("banc2") = edEt_banc2.Text
                ' Printing is requested for any nStampa except -1. For example, nStampa 0 gives
                ' stampala True and tipostampa 0, while -1 gives False.
                .Item("stampala") = CBool(IIf(nStampa = -1, False, True))
                .Item("peveivainc") = oCleGsor.nPeveIvaInc
                .Item("tipostampa") = nStampa
                .Item("bolliv") = NTSCDec(edEt_bolliv.Text)
                .Item("speincv") = NTSCDec(edEt_speincv.Text)
                .Item("pagatov") = NTSCDec(edEt_pagatov.Text)
                .Item("abbuonov") = NTSCDec(edEt_abbuonov.Text)
                .Item("totomagv") = NTSCDec(edEt_totomagv.Text)
                .Item("speimb") = NTSCDec(edEt_speimb.Text)
                .Item("speimbv") = NTSCDec(edEt_speimbv.Text)
                .Item("annotco") = NTSCDec(edEt_annotco.Text)
                .Item("codstag") = NTSCDec(edEt_codstag.Text)
                ' The MOTRANS instance id is stored as text in liimotrans.
                .Item("liimotrans") = nInst.ToString

                .Item("cup") = NTSCStr(edEt_cup.Text)
                .Item("cig") = NTSCStr(edEt_cig.Text)
                .Item("riferimpa") = NTSCStr(edEt_riferimpa.Text)


            End With

            ' The whole header row goes to the entity in one call, and no return value is read
            ' from it.
            oCleGnNo.CreaNotaDaImpCli(dttGnno)

            ' stampala is read back from the row after the entity call, so printing follows
            ' whatever the row holds at that point.
            If dttGnno.Rows(0).Item("stampala") Then
                StampaNotaGnno(nStampa)
            End If

            Return True

        Catch exc As Exception
            Dim sErr As String = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on every path, including early returns and exceptions, so the MOTRANS instance
            ' id reserved at the start is always handed back with ResetTblInstId.
            oMenu.ResetTblInstId("MOTRANS", False, nInst)
        End Try
    End Function

End Class
