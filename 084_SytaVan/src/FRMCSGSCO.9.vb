' Runs the contract form's toolbar actions and its open and save cycle. The actions open the
' counter-reading and serial-number screens for the selected body row. Apri gets a contract number
' from the modal FRMCSSECO dialog, which writes it into oCleGsco.lSecoNumcontr. It then loads
' dsGsco through oCleGsco, binds dcGsco to NNCONTRAS and reloads the renewals grid. Salva saves
' the renewals first, then the body when its tab is selected, and asks for confirmation before
' oCleGsco.Salva. SetStato sets which buttons and panels are usable and records the state in
' nStato, which Apri and Salva both change.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLDP

Partial Public Class FRMCSGSCO
  Inherits FRM__CHIL

  '-------------------------------------------------------
  ' VARIABILI MODULO
  '-------------------------------------------------------
  Public dcGsco As BindingSource
  ''' <summary>
  ''' Body dataset. Apri sets it to Nothing when a new contract is created, because no body has been
  ''' loaded for it yet.
  ''' </summary>
  Public dsCorpo As DataSet ' corpo documento
  ''' <summary>
  ''' Binding source for the body rows. Apri detaches it from its data source on a new contract,
  ''' together with grRighe.
  ''' </summary>
  Public dcCorpo As BindingSource
  ''' <summary>
  ''' Form state as last passed to SetStato. SetStato handles 0, 1 and 3 explicitly, and any other
  ''' value falls into the same branch as 3.
  ''' </summary>
  Public nStato As Integer

  ''' <summary>
  ''' When True, Apri skips the save prompt and the selection dialog. It opens the contract whose
  ''' number oCleGsco already holds.
  ''' </summary>
  Public bApriDaProgrammaEsterno As Boolean

  ''' <summary>
  ''' Needs a selected renewal row and a body row that has already been saved. That row must carry
  ''' an article and a serial number whose pair exists in the serial registry. Only then does it
  ''' start FRMCSRILC with the row and account packed into a parameter string.
  ''' </summary>
  Public Overridable Sub tlbRilevContatori_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbRilevContatori.ItemClick

    Dim oCleDp As New CLE__CLDP
    Dim sParam As String
    Dim tbTNnc_tipocon As New DataTable

    Try

      If grvRinnovi.NTSGetCurrentDataRow() Is Nothing Then Exit Sub
      ' The body is saved before the current body row is read. The counter screen therefore
      ' receives a row that is stored, and a failed save stops the action.
      If Not CorpoSalva() Then Exit Sub
      If grvRighe.NTSGetCurrentDataRow() Is Nothing Then Exit Sub

      ' se non ho indicato un articolo
      If NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("nnr_codart")).Trim = "" Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 130476585661176825, "Attenzione!" & vbCrLf & "Indicare un articolo valido prima di passare al rilevamento dei contatori relativi."))
        Exit Sub
      End If

      ' se non ho indicato una matricola
      If NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("nnr_matric")).Trim = "" Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 130476586163823079, "Attenzione!" & vbCrLf & "Indicare una matricola valida prima di passare al rilevamento dei contatori relativi."))
        Exit Sub
      End If

      ' se non esiste la combinazione articolo / matricola
      If Not oCleGsco.CheckEsistenzaArticoloMatricola(NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("nnr_codart")), NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("nnr_matric"))) Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 130476596647438525, "Attenzione!" & vbCrLf & _
                           "In Anagrafica Matricole non esiste la combinazione:" & vbCrLf & _
                           " . Articolo: '|" & NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("nnr_codart")) & "|'" & vbCrLf & _
                           " . Matricola: '|" & NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("nnr_matric")) & "|'" & vbCrLf & _
                           " . Conto: '|" & NTSCStr(edNnc_conto.Text) & "|'" & vbCrLf & _
                           "Rilevamento contatori non possibile."))
        Exit Sub
      End If

      ' A contract-type code of 0 means no type, so the counter-billing check is skipped.
      If NTSCInt(edNnc_codnntc.Text) <> 0 Then
        ' ValCodiceDb fills tbTNnc_tipocon with the TABNNTC row for the code. If no row comes
        ' back, or the lookup fails, the action goes on without asking.
        If oMenu.ValCodiceDb(NTSCInt(edNnc_codnntc.Text).ToString, DittaCorrente, "TABNNTC", "N", "", tbTNnc_tipocon, "", "", "") Then
          ' Only a found type whose tb_gescontat differs from "S" triggers the question. The
          ' default answer is No, so pressing Enter cancels.
          If tbTNnc_tipocon.Rows.Count > 0 AndAlso NTSCStr(tbTNnc_tipocon.Rows(0).Item("tb_gescontat")) <> "S" Then
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 130489390585809694, "Attenzione: il Tipo contratto non prevede la fatturazione dei contatori. Entrare ugualmente?")) = Windows.Forms.DialogResult.No Then Exit Sub
          End If
        End If
      End If

      ' apro la scheda rilevamento contatori, il bottone per lanciare la variazione è nella scheda stessa
      sParam = "APRI;" & Strings.Left(NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("nnr_codart")) & "".PadLeft(CodartMaxLen, " "c), CodartMaxLen) & ";" & _
                          Strings.Left(NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("nnr_matric")) & "".PadLeft(30, " "c), 30) & ";" & _
                          Strings.Right("".PadLeft(9, "0"c) & NTSCStr(edNnc_conto.Text), 9) & ";"
      ' The string is "APRI;" followed by three fields. The article is padded or cut to exactly
      ' CodartMaxLen characters. The serial is padded or cut to 30 characters. The account is
      ' left-filled with zeros and cut to its last 9 characters, so account 1234 becomes
      ' 000001234. Each field ends with ";".
      oCleDp.strParam = sParam
      oMenu.RunChild("SytaVan", "FRMCSRILC", oApp.Tr(Me, 130476602564169625, "Rilevamento Contatori"), DittaCorrente, "", "BNCSRILC", oCleDp, "", True, True)

    Catch ex As Exception
      Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      ' Runs on every exit, including the early Exit Sub paths, and empties the lookup table.
      tbTNnc_tipocon.Clear()
    End Try

  End Sub

  ''' <summary>
  ''' Opens the serial registry for the current body row. Only the serial is required here; the
  ''' article is passed even if it is blank.
  ''' </summary>
  Public Overridable Sub tlbApriMatricola_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbApriMatricola.ItemClick
    Dim sParam As String = ""

    Try

      If grvRighe.NTSGetCurrentDataRow() Is Nothing Then Exit Sub

      ' se non ho indicato una matricola
      If NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("nnr_matric")).Trim = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 130700392008692664, "Posizionarsi su una riga contenente una matricola"))
        Exit Sub
      End If

      ' Unlike the counter screen, the fields are passed as they are, without padding:
      ' APRI;MATRICOLA;article;serial.
      sParam = "APRI;MATRICOLA;" & NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("nnr_codart")) & ";" & NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("nnr_matric"))

      oMenu.RunChild("BSCSAMAT", "CLSCSAMAT", "Anagrafica matricole", DittaCorrente, "", "", Nothing, sParam, True, True)

    Catch ex As Exception
      Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Returns True once a contract is shown. bNew creates a contract and bDuplica copies or replaces
  ''' one. Without bNew, an existing contract is opened first. bDuplica then runs the dialog again
  ''' to get the target number. Any cancelled dialog, zero number or failed step returns False.
  ''' </summary>
  Public Overridable Function Apri(Optional ByVal bNew As Boolean = False, Optional ByVal bDuplica As Boolean = False) As Boolean
    Dim frmSeco As FRMCSSECO = Nothing
    Dim oGest As New CLE__CLDP

    Try

      ' apertura contratto nuovo
      If bNew Then

        ' The save button is usable only while there are edits. Salva then asks for confirmation,
        ' and a No or a failure aborts the opening, so pending edits are never left behind
        ' silently.
        Dim bControlExit As Boolean = (tlbSalva.Enabled And tlbSalva.Visible)
        If bControlExit Then
          If Not Salva() Then
            Return False
          End If
        End If
        ' SetStato(0) accepts the pending changes on dsGsco and clears bHasChanges before the new
        ' selection starts.
        SetStato(0)
        oCleGsco.bNew = True
        ' The number is reset to 0 before the dialog opens. If it is still 0 afterwards, the
        ' dialog chose nothing, even when bSecoAnnullato is False.
        oCleGsco.lSecoNumcontr = 0
        frmSeco = CType(NTSNewFormModal("FRMCSSECO"), FRMCSSECO)
        frmSeco.Init(oMenu, oGest, DittaCorrente, Nothing)
        frmSeco.InitEntity(oCleGsco)
        frmSeco.bSecoDuplica = False
        frmSeco.ShowDialog()
        If frmSeco.bSecoAnnullato Then Return False
        If oCleGsco.lSecoNumcontr = 0 Then Return False
        ' Nuovo works on dsGsco. MoveLast then puts the binding on the last row of NNCONTRAS.
        oCleGsco.Nuovo(dsGsco)
        dcGsco.DataSource = dsGsco.Tables("NNCONTRAS")
        dcGsco.MoveLast()
        Bindcontrols()
        dcGsco.ResetBindings(False)
        SetStato(1)
        dsCorpo = Nothing
        dcCorpo.DataSource = Nothing
        grRighe.DataSource = Nothing
        grRighe.Refresh()

      Else ' tutti gli altri tipi di apertura

        ' apertura in modalità DETTAGLIO
        If bApriDaProgrammaEsterno Then
          ' non faccio niente perchè ho già caricato la dataview e voglio aprire il contratto relativo al numcontr che è già contenuto nella classe
        Else
          Dim bControlExit As Boolean = (tlbSalva.Enabled And tlbSalva.Visible)
          If bControlExit Then
            If Not Salva() Then
              Return False
            End If
          End If
          SetStato(0)
          oCleGsco.bNew = False
          oCleGsco.lSecoNumcontr = 0
          frmSeco = CType(NTSNewFormModal("FRMCSSECO"), FRMCSSECO)
          frmSeco.Init(oMenu, oGest, DittaCorrente, Nothing)
          frmSeco.InitEntity(oCleGsco)
          frmSeco.ShowDialog()
          If frmSeco.bSecoAnnullato Then Return False
          If oCleGsco.lSecoNumcontr = 0 Then Return False
        End If

        ' oCleGsco.Apri loads dsGsco for the number held in oCleGsco. An empty NNCONTRAS gets a
        ' message and returns False.
        If Not oCleGsco.Apri(DittaCorrente, dsGsco) Then Return False
        If dsGsco.Tables("NNCONTRAS").Rows.Count = 0 Then
          oApp.MsgBoxInfo(oApp.Tr(Me, 128553319361865862, "Nessun articolo trovato."))
          Return False
        End If
        dcGsco.DataSource = dsGsco.Tables("NNCONTRAS")
        ' After AcceptChanges, the freshly loaded rows carry no pending row state.
        dsGsco.AcceptChanges()
        Me.Bindcontrols()
        dcGsco.ResetBindings(False)
        dcGsco.MoveFirst()
        ' The account description is filled from the first header row, the same row that MoveFirst
        ' selects.
        oCleGsco.DescrizioneConto(Nothing, False, dsGsco.Tables("NNCONTRAS").Rows(0))
        SetStato(1)
        ' When ckNnc_assbloc is checked, edNnc_dtinibl goes through GctlSetVisEnab. Otherwise it
        ' is only disabled.
        If ckNnc_assbloc.Checked Then
          GctlSetVisEnab(edNnc_dtinibl, False)
        Else
          edNnc_dtinibl.Enabled = False
        End If

      End If

      ' apertura contratto da duplicare
      If bDuplica Then

        ' passo informazione a layer data
        oCleGsco.bInDuplicazione = True
        ' The source number is kept before lSecoNumcontr is cleared, because the dialog then
        ' writes the target number into lSecoNumcontr.
        oCleGsco.lNumcontrDaDupl = oCleGsco.lSecoNumcontr

        ' apertura maschera specifica per popolamento struttura
        oCleGsco.lSecoNumcontr = 0
        oCleGsco.bNew = True
        frmSeco = CType(NTSNewFormModal("FRMCSSECO"), FRMCSSECO)
        frmSeco.Init(oMenu, oGest, DittaCorrente, Nothing)
        frmSeco.InitEntity(oCleGsco)
        frmSeco.ShowDialog()
        If frmSeco.bSecoAnnullato Then Return False
        If oCleGsco.lSecoNumcontr = 0 Then Return False

        SetStato(1)

        ' The bSostituisci flag on oCleGsco picks replacement instead of duplication. Both paths
        ' share the same failure handling.
        If Not oCleGsco.bSostituisci Then

          If oCleGsco.DuplicaContratto(dsGsco) = False Then

            ' se il dataset è fatto da una sola riga added allora siamo in crisi abbandono
            If dsGsco.Tables("NNCONTRAS").Rows.Count = 1 And dsGsco.Tables("NNCONTRAS").Rows(0).RowState = DataRowState.Added Then
              ' Clears the form's data bindings before the rollback.
              NTSFormClearDataBinding(Me)
            End If
            ' Ripristina receives the current position and filter of dcGsco. The form then returns
            ' to browse state, and Apri returns False.
            oCleGsco.Ripristina( _
              dcGsco.Position, _
              dcGsco.Filter _
              )
            SetStato(0)
            Return False
          Else
            oApp.MsgBoxInfo(oApp.Tr(Me, 128473853444846662, "Duplicazione terminata"))
          End If

        Else ' qua se invece la sostituzione

          If oCleGsco.SostituisciContratto(dsGsco) = False Then

            ' se il dataset è fatto da una sola riga added allora siamo in crisi abbandono
            If dsGsco.Tables("NNCONTRAS").Rows.Count = 1 And dsGsco.Tables("NNCONTRAS").Rows(0).RowState = DataRowState.Added Then
              NTSFormClearDataBinding(Me)
            End If
            oCleGsco.Ripristina( _
              dcGsco.Position, _
              dcGsco.Filter _
              )
            SetStato(0)
            Return False
          Else
            oApp.MsgBoxInfo(oApp.Tr(Me, 129437081441181247, "Sostituzione terminata"))
          End If

        End If

        ' The flag is also cleared in Finally, so an early return or an exception never leaves
        ' oCleGsco marked as duplicating.
        oCleGsco.bInDuplicazione = False

      End If
      ' visualizzo le sole testate dei contratti
      lbXx_testata.Text = DescrizioneTestata()

      ' CARICO LA PARTE DI SOTTO PER I RINNOVI
      ApriGrigliaRinnovi()

      ' setto i valori di default
      If bNew And Not bDuplica Then
        ' A new contract is flagged as changed before any edit, and it gets the control default
        ' values. A duplicate keeps the copied values instead.
        oCleGsco.bHasChanges = True
        GctlApplicaDefaultValue(False)
      End If

      ' The handlers are called directly with no event args. This aligns the controls that depend
      ' on status and contract type with the loaded values.
      Me.cbNnc_status_SelectedIndexChanged(Me.cbNnc_status, Nothing)
      Me.ckNnc_tipocon_CheckedChanged(Me.ckNnc_tipocon, Nothing)

      edNnc_conto.Focus()

      Return True

    Catch ex As Exception
      Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Return False
    Finally
      ' Disposes the dialog that frmSeco references when the method ends, whichever path it takes.
      If Not frmSeco Is Nothing Then
        frmSeco.Dispose()
      End If
      frmSeco = Nothing
      oCleGsco.bInDuplicazione = False
    End Try

  End Function

  ''' <summary>
  ''' The steps run in order: validate the focused control, save the renewals, then save the body
  ''' only when tab 2 is selected. With no header changes it returns True without asking. Cancel or
  ''' No returns False. An exception is logged, and the function returns the Boolean default, False.
  ''' </summary>
  Public Overridable Function Salva() As Boolean

    Dim bIsNewRecord As Boolean = False

    Try

      ' controllo finale
      ValidaLastControl()

      ' prima controllo il rinnovi se è valido
      If Not RinnoviSalva() Then
        Return False
      End If

      ' corpo
      If tsGsco.SelectedTabPageIndex = 2 Then 'scheda corpo
        ' The body is saved only while its tab is shown.
        If Not CorpoSalva() Then
          Return False
        End If
      End If

      If oCleGsco.RecordIsChanged Then
        'se non passa la trascodifica esce
        If Not GctlControllaOutNotEqual() Then
          Return False
        End If
      Else
        ' non faccio nessun salvataggio perchè in realtà non ho modificato nulla
        Return True
      End If

      ' MSGBOX DI CONFERMA
      Dim Response As DialogResult
      Response = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128550728308290936, "Confermi il salvataggio DEFINITIVO del contratto di assistenza?"))
      If Response = Windows.Forms.DialogResult.Cancel Then
        Return False
      ElseIf Response = Windows.Forms.DialogResult.No Then 'non voglio salvare
        Return False
      ElseIf Response = Windows.Forms.DialogResult.Yes Then
        bIsNewRecord = oCleGsco.bNew
        'qua devo fare il salvataggio
        If Not oCleGsco.Salva(False) Then
          Return False
        End If
        ' After a successful save the form goes back to browse state, which disables saving until
        ' the next edit.
        SetStato(0)
      End If

      Return True

    Catch ex As Exception
      Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Function

  ''' <summary>
  ''' Does nothing and returns True unless oCleGsco reports renewal changes. A save returns False
  ''' when GctlControllaOutNotEqual fails or oCleGsco.RinnoviSalva fails. An exception is logged and
  ''' returns the default False.
  ''' </summary>
  Public Overridable Function RinnoviSalva() As Boolean

    Try

      ' controllo finale
      ValidaLastControl()

      ' se il salvataggio dei rinnovi va in errore esco senza entrare.
      If oCleGsco.bRinnoviHasChanges Then
        'se non passa la trascodifica esce
        If Not GctlControllaOutNotEqual() Then
          Return False
        End If

        ' faccio il salvataggio dei rinnovi.
        ' gestisco il caso di un semplice salva già inserito a database, senza la domanda di conferma
        If Not oCleGsco.RinnoviSalva(False) Then
          Return False
        End If

        ' resetto la griglia grvRinnovi con i nuovi valori dal db
        ApriGrigliaRinnovi()

      End If

      Return True

    Catch ex As Exception
      Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Function

  ''' <summary>
  ''' State 0 selects the first tab, hides pnGsco and disables the main and body toolbar commands.
  ''' It also commits dsGsco and clears bHasChanges. State 1 selects the first tab and sets the
  ''' toolbar through GctlSetVisEnab. Any other value sets the toolbar in the same way but leaves
  ''' the tab alone.
  ''' </summary>
  Public Overridable Sub SetStato(ByVal nSetStato As Integer)
    Try
      ' browse
      If nSetStato = 0 Then

        tsGsco.SelectedTabPageIndex = 0
        nStato = 0

        pnGsco.Visible = False
        GctlSetVisEnab(tlbNuovo, False)
        GctlSetVisEnab(tlbDuplica, False)

        tlbSalva.Enabled = False
        tlbCancella.Enabled = False
        tlbRipristina.Enabled = False
        tlbZoom.Enabled = False

        ' sulla parte di corpo forzo la disabilitazione anche per non passare di qua la prossima volta
        tlbRecordNuovo.Enabled = False
        tlbRecordSalva.Enabled = False
        tlbRecordRipristina.Enabled = False
        tlbRecordCancella.Enabled = False

        tlbOggettiAssociati.Enabled = False
        GctlSetVisEnab(tlbSostituisciContratto, False)
        GctlSetVisEnab(tlbSostituisciIVA, False)
        tlbVisualizzaElencoDoc.Enabled = False
        tlbNoteRiga.Enabled = False
        tlbSelezionaMatricole.Enabled = False
        tlbRilevContatori.Enabled = False
        tlbApriMatricola.Enabled = False
        tlbStampa.Enabled = False
        tlbStampaVideo.Enabled = False
        tlbWord.Enabled = False

        ' dsGsco may not exist yet when SetStato(0) is called before any contract has loaded. The
        ' check avoids a null reference in that case.
        If Not dsGsco Is Nothing Then
          dsGsco.AcceptChanges()
          oCleGsco.bHasChanges = False
        End If

        GctlSetVisEnab(tlbVariazMassiva, False)

        ' nuovo / modifica
      ElseIf nSetStato = 1 Then

        nStato = nSetStato

        tsGsco.SelectedTabPageIndex = 0

        'pulsantiera principale non attiva ad eccezione del salva e dello zoom se associato, del comando nuovo riga corpo se abilitato e del comando cancella riga corpo (in seconda battuta da valutare)
        GctlSetVisEnab(pnGsco, True)
        GctlSetVisEnab(pnGsco, False)
        GctlSetVisEnab(tlbNuovo, False)
        GctlSetVisEnab(tlbApri, False)
        GctlSetVisEnab(tlbSalva, False)
        GctlSetVisEnab(tlbCancella, False)
        GctlSetVisEnab(tlbRipristina, False)
        GctlSetVisEnab(tlbZoom, False)
        GctlSetVisEnab(tlbRecordNuovo, False)
        tlbRecordSalva.Enabled = False
        tlbRecordRipristina.Enabled = False
        GctlSetVisEnab(tlbRecordCancella, False)
        GctlSetVisEnab(tlbOggettiAssociati, False)
        tlbSostituisciContratto.Enabled = False
        tlbSostituisciIVA.Enabled = False
        GctlSetVisEnab(tlbVisualizzaElencoDoc, False)
        tlbNoteRiga.Enabled = False
        tlbSelezionaMatricole.Enabled = False
        GctlSetVisEnab(tlbStampa, False)
        GctlSetVisEnab(tlbStampaVideo, False)
        GctlSetVisEnab(tlbWord, False)
        tlbVariazMassiva.Enabled = False

      Else

        nStato = nSetStato
        GctlSetVisEnab(pnGsco, True)
        GctlSetVisEnab(pnGsco, False)
        GctlSetVisEnab(tlbNuovo, False)
        GctlSetVisEnab(tlbApri, False)
        GctlSetVisEnab(tlbSalva, False)
        GctlSetVisEnab(tlbCancella, False)
        GctlSetVisEnab(tlbRipristina, False)
        GctlSetVisEnab(tlbZoom, False)
        GctlSetVisEnab(tlbRecordNuovo, False)

        GctlSetVisEnab(tlbRecordSalva, False)
        GctlSetVisEnab(tlbRecordRipristina, False)
        GctlSetVisEnab(tlbRecordCancella, False)
        ' For state 3, the note and serial-selection buttons go through GctlSetVisEnab. Other
        ' values only change their Enabled flag.
        If nSetStato = 3 Then
          GctlSetVisEnab(tlbOggettiAssociati, False)
          tlbSostituisciContratto.Enabled = False
          tlbSostituisciIVA.Enabled = False
          GctlSetVisEnab(tlbVisualizzaElencoDoc, False)
          GctlSetVisEnab(tlbNoteRiga, False)
          GctlSetVisEnab(tlbSelezionaMatricole, False)
        Else
          GctlSetVisEnab(tlbOggettiAssociati, False)
          tlbSostituisciContratto.Enabled = False
          tlbSostituisciIVA.Enabled = False
          GctlSetVisEnab(tlbVisualizzaElencoDoc, False)
          tlbNoteRiga.Enabled = False
          tlbSelezionaMatricole.Enabled = False
        End If
        tlbVariazMassiva.Enabled = False

      End If

    Catch ex As Exception
      Dim sErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

End Class
