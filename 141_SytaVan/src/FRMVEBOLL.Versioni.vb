Imports SytaVan.CLN__STD

' The logic of FRMVEBOLL's members as the other versions of the window, FRMVEBOLL_T and FRMVEBOLL_F, run it: one copy
' for both, each passing its own controls, entity and flags (FRMVEBOLL keeps its own members).
Partial Public Class FRMVEBOLL
  ''' <summary>
  ''' SetBlocchiRetail (FRMVEBOLL.44.vb) of FRMVEBOLL_T and FRMVEBOLL_F on the screen frm: a document made at the till
  ''' (tm_retail "S") or one bCa2InCG locks (the company's bit 128) gets ctrls, ctrlsTipo and fms disabled and no new rows,
  ''' and with bCa2InCG ctrlsCa and tlbRicalcPrz too; bReset gives them back (ctrlsTipo only when cbTipo's type is neither W nor ")",
  ''' tlbSelectDeselect too), with the rows' columns cols (colsCa with bCa2InCG) of a retail document.
  ''' </summary>
  Public Shared Function BlocchiRetail(ByVal frm As FRM__CHIL, ByVal oCle As CLEVEBOLL, ByVal bReset As Boolean, ByRef bCa2InCG As Boolean,
                                       ByVal ctrls() As Object, ByVal cbTipo As NTSComboBox, ByVal ctrlsTipo() As Object, ByVal tlbSelectDeselect As Object,
                                       ByVal fms() As Object, ByVal ctrlsCa() As Object, ByVal tlbRicalcPrz As Object, ByVal grv As NTSGridView,
                                       ByVal cols() As NTSGridColumn, ByVal colsCa() As NTSGridColumn) As Boolean
    Dim bRetail As Boolean = False
    Try
      If bReset Then
        ' *** Resetto il contenuto della configurazione dei campi della griglia
        frm.GctlSetConfigGrid()
        ' bCa2InCG is cleared before the unlock. The next non-reset call recomputes it
        ' only when bit 128 of lModuliSupDittaDitt is set; otherwise it stays False.
        bCa2InCG = False
        For Each ctrl As Object In ctrls
          frm.GctlSetVisEnab(ctrl, False)
        Next
        If cbTipo.SelectedValue <> "W" AndAlso cbTipo.SelectedValue <> ")" Then
          For Each ctrl As Object In ctrlsTipo
            frm.GctlSetVisEnab(ctrl, False)
          Next
        End If
        frm.GctlSetVisEnab(tlbSelectDeselect, False)
        grv.NTSAllowInsert = True
        For Each ctrl As Object In ctrlsCa
          frm.GctlSetVisEnab(ctrl, False)
        Next
        For Each fm As Object In fms
          frm.GctlSetEnable(fm)
        Next
        ' The negation reduces to: dttETC exists, has rows and tm_retail is "S". The row
        ' columns are re-enabled only for documents that the retail branch had locked.
        If Not (oCle.dttETC Is Nothing OrElse oCle.dttETC.Rows.Count <= 0 OrElse NTSCStr(oCle.dttETC.Rows(0).Item("tm_retail")) <> "S") OrElse bCa2InCG Then
          ' *** Rigacolonna
          For Each col As NTSGridColumn In cols
            frm.GctlSetEnable(col)
          Next
          If bCa2InCG Then
            For Each col As NTSGridColumn In colsCa
              frm.GctlSetEnable(col)
            Next
          End If
        End If
        Return True
      End If

      ' With no header row nothing is locked and the call still reports success.
      If oCle.dttETC.Rows.Count = 0 Then
        Return True
      End If

      If (oCle.lModuliSupDittaDitt And 128) <> 0 Then
        ' bCa2InCG is read right after this call. If bit 128 is clear, it keeps the value
        ' left by the last reset.
        oCle.TestPreCancellaTestmag_CheckCa2(True, True, bCa2InCG)
        If bCa2InCG Then
          bRetail = True
        End If
      End If

      If NTSCStr(oCle.dttETC.Rows(0).Item("tm_retail")) = "S" Then
        frm.oApp.MsgBoxInfo(frm.oApp.Tr(frm, 129588241428593750, "Attenzione!" & vbCrLf & "Il documento selezionato è stato creato con il programma" & vbCrLf & "'Gestione punto vendita'." & vbCrLf & "Non sarà possibile modificare tutto ciò che potrebbe influire " & vbCrLf & "sulla determinazione dei valori del documento." & vbCrLf & "Alcune informazione specifiche del retail non saranno visualizzate"), True)
        bRetail = True
      Else
        ' A document not made at the till gets the locks below only when bCa2InCG is set
        ' just above.
        bRetail = bCa2InCG
      End If

      ' The retail locks only disable controls and never hide them. The reset branch above
      ' must list every control disabled here so that it can be given back.
      If bRetail Then
        For Each ctrl As Object In ctrls
          ctrl.Enabled = False
        Next
        For Each ctrl As Object In ctrlsTipo
          ctrl.Enabled = False
        Next
        ' Blocks adding grid rows to retail documents; the reset branch sets it back to
        ' True.
        grv.NTSAllowInsert = False
        For Each fm As Object In fms
          fm.Enabled = False
        Next
        If bCa2InCG Then
          ' *** Intestazione solo in visualizzazione e alcuni campi in testata
          For Each ctrl As Object In ctrlsCa
            ctrl.Enabled = False
          Next
          tlbRicalcPrz.Enabled = False
        End If
      End If
      ' Success always returns True, whether or not the document was locked; bRetail is not
      ' returned.
      Return True
    Catch ex As Exception
      GestErr(ex, frm)
      ' Callers see False only on an exception.
      Return False
    End Try
  End Function
  ''' <summary>
  ''' Salva (FRMVEBOLL.45.vb) of FRMVEBOLL_T and FRMVEBOLL_F on the screen frm, its entity oCle, dataset ds and rows' binding
  ''' dcRighe: bRiapriDoc is its CheckRiapriDocSuSalva, fRiapriDoc and fRiapriFatt its RiapriDoc and RiapriFattDopoDDTSalvato;
  ''' fRicalcoloPromozioni (the promotions recomputed before saving) and edEt_codchia (the service call) Nothing where the window
  ''' has none. bCreaCarProd and strLastPrezzoInbolla are the window's fields, set here. tsTestata is the window's tabs of
  ''' the document (head and rows), hidden only on the home panel: FRMVEBOLL's account field stands above its tabs, these
  ''' windows' on the head's tab, hidden while another tab is shown.
  ''' </summary>
  Public Shared Function SalvaVersione(ByVal frm As FRM__CHIL, ByVal oCle As CLEVEBOLL, ByVal ds As DataSet, ByVal dcRighe As BindingSource,
                                       ByVal tsTestata As Control, ByVal tlbSalva As NTSBarButtonItem, ByVal ckXx_przbol As NTSCheckBox,
                                       ByVal cbTipoDoc As NTSComboBox, ByVal edAnnoDoc As Control, ByVal edNumDoc As Control, ByVal edEt_codchia As Control,
                                       ByVal bSalvaSilent As Boolean, ByVal bInClosing As Boolean, ByVal lNumRigQualit As Long,
                                       ByVal nCarProdInVendita As Integer, ByVal bRiapriDoc As Boolean, ByRef bCreaCarProd As Boolean,
                                       ByRef strLastPrezzoInbolla As String, ByVal fRicalcoloPromozioni As Func(Of Boolean),
                                       ByVal fRiapriDoc As Func(Of Boolean), ByVal fRiapriFatt As Action) As Boolean

    Dim strAz As String = "U"

    'Flag indicante che il documento (testata escluida)
    'è stato modificato, e quindi è possibile che sia necessario 
    'riaprire la testata con dati aggiornati.
    Dim bChangedTestata As Boolean = False

    Dim nRet As DialogResult

    Try
      bCreaCarProd = False

      ' There is nothing to save when no document is shown (the home panel) on a screen that
      ' has a header, or while a restore is running. Both cases count as success.
      If (Not tsTestata.Visible AndAlso Not oCle.bInterfacciaNoIntestazione) OrElse oCle.bInUnload Then
        Return True
      End If

      Call frm.ValidaLastControl()
      frm.Cursor = Cursors.WaitCursor

      If oCle.bSalvaAncheSeNonModificato _
              And Not oCle.bNew _
              And tlbSalva.Visible _
              And tlbSalva.Enabled Then

        ' Forces the change flag so an existing, unchanged document still goes through the
        ' confirmation and the full save. This happens only when the save button is
        ' usable, so the forced flag never triggers the "Impossibile salvare" refusal.
        oCle.SetHasChangesET() = True

      End If

      'I controlli dei qta_out>0 li faccio solo se il record è stato
      'modificato .... <<<RIGA CORRENTE o TESTATA>>>
      If oCle.RecordIsChanged Then
        ' If the out-quantity check fails, nothing is saved. If it passes, bChangedTestata
        ' later triggers RiapriFattDopoDDTSalvato.
        If Not frm.GctlControllaOutNotEqual() Then
          Return False
        Else
          bChangedTestata = True
        End If
      End If

      'Controllo se mettere "no intrastat" se il cliente non e' intracee
      If (frm.oMenu.ModuliDittaDitt(frm.DittaCorrente) And CLE__APP.ModuliDitta.Modulo_INTRASTAT) <> 0 AndAlso oCle.dttET IsNot Nothing AndAlso oCle.dttET.Rows.Count > 0 Then
        ' This is only a question. Answering Yes, the default, saves with the intrastat
        ' movement type left as it is.
        If oCle.dttET.Rows(0).Item("et_intra").ToString <> "N" AndAlso (NTSCStr(oCle.dttEt_conto.Rows(0).Item("an_tpsogiva")) <> "I" AndAlso NTSCStr(oCle.dttEt_conto.Rows(0).Item("an_tpsogiva")) <> "R") Then
          If frm.oApp.MsgBoxInfoYesNo_DefYes(frm.oApp.Tr(frm,
          132460166908162222,
          "Attenzione, si sta salvando un documento intestato ad un cliente/fornitore non Intracee/RSM ma con 'tipo movimento intrastat' diverso da 'no intrastat'. Proseguire?")) = Windows.Forms.DialogResult.No Then
            Return False
          End If
        End If
      End If

      'Ok, OK a priori posso salvare il tutto ...
      If oCle.RecordSalva(dcRighe.Position, False, Nothing) = False Then
        Return False
      End If

      frm.Cursor = Cursors.Default
      ' strAz must be taken from bNew here, before RiapriDoc sets bNew to False. The later
      ' "N" checks (production load, last year setting) rely on the value captured now.
      If oCle.bNew Then strAz = "N"

      If Not oCle Is Nothing AndAlso Not oCle.dttET Is Nothing _
           AndAlso oCle.dttET.Rows.Count > 0 Then

        strLastPrezzoInbolla = NTSCStr(oCle.dttET.Rows(0).Item("xx_przbol"))

      Else
        strLastPrezzoInbolla = IIf(ckXx_przbol.Checked, "S", "N").ToString
      End If

      'Updato
      If oCle.RecordIsChanged Then

        If Not tlbSalva.Visible Or Not tlbSalva.Enabled Then

          'Modifica vietata
          frm.oApp.MsgBoxInfo(frm.oApp.Tr(frm,
              131701797234589783,
              "Impossibile salvare. Annullare le modifiche apportate al documento"))
          Return False

        End If

        If Not oCle.dttET Is Nothing And Not oCle.dttEt_conto Is Nothing And Not oCle.dttEC Is Nothing _
            AndAlso oCle.dttET.Rows.Count > 0 And oCle.dttEt_conto.Rows.Count > 0 And oCle.dttEC.Rows.Count > 0 Then
          ' Warning only; the save continues after the message.
          If NTSCStr(oCle.dttEt_conto.Rows(0).Item("an_tipo")) = "C" And "ABN".Contains(NTSCStr(cbTipoDoc.SelectedValue)) Then
            If NTSCStr(oCle.dttEt_conto.Rows(0).Item("an_tpsogiva")) = "I" Then
              If oCle.RigheOmaggioNonImpon() Then
                frm.oApp.MsgBoxErr(frm.oApp.Tr(frm,
                    132792768632351011,
                    "Attenzione: se il soggetto è Intracee e la cessione è Omaggio\Sconto merce il codice IVA deve essere di tipo Imponibile.
Si procede comunque."))
              End If
            End If
          End If
        End If

        ' With bSalvaSilent the question is skipped and treated as Yes. Answering No
        ' counts as success only while the form is closing, so closing can go on without
        ' saving; otherwise the caller gets False.
        If Not bSalvaSilent Then
          nRet = frm.NTSChiediSalva(Nothing, True, True, frm.oApp.Tr(frm, 128776118412186000, "Salvo il documento?"))

          If nRet = Windows.Forms.DialogResult.Cancel Then
            Return False
          ElseIf nRet = Windows.Forms.DialogResult.No Then
            If frm.NTSInFormClosing OrElse bInClosing Then
              Return True
            Else
              Return False
            End If
          End If
        Else
          nRet = System.Windows.Forms.DialogResult.Yes
        End If

        If nRet = Windows.Forms.DialogResult.Yes Then

          If fRicalcoloPromozioni IsNot Nothing AndAlso Not fRicalcoloPromozioni() Then
            Return False
          End If

          frm.Cursor = Cursors.WaitCursor

          If edEt_codchia IsNot Nothing AndAlso (oCle.bModuloAS _
                  And NTSCInt(edEt_codchia.Text) <> 0) Then

            frm.oApp.MsgBoxInfo(frm.oApp.Tr(frm,
                128673225594687500,
                "Attenzione!" & vbCrLf &
                "Qualora siano state modificate quantità e/o prezzi di riga" & vbCrLf &
                "ricordarsi di modificare opportunamente la parte 'Ricambi'" & vbCrLf &
                "della Chiamata n.'|" & edEt_codchia.Text & "|'."))
          End If

          If Not oCle.RecordSalva(dcRighe.Position, False, Nothing) Then
            Return False
          End If

          'Update Ec
          oCle.dttEC.AcceptChanges()

          If Not oCle.SalvaDocumento(strAz) Then
            ' After a failed save, the number box shows et_numdoc from TESTA again.
            edNumDoc.Text = NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_numdoc")).ToString
            Return False
          End If

          'Salvo la larghezza delle colonne ....
          Call frm.GctlSaveConfigGrid()

          'Deve essere il list comp a salvare tutto
          If Not oCle.SalvaCondizioniFinali(False) Then
            ' A False here is returned after SalvaDocumento has already succeeded.
            Return False
          End If

          'Qta in vendita schedule...
          If nCarProdInVendita <> 0 AndAlso oCle.bDocEmesso AndAlso strAz = "N" AndAlso
              NTSCInt(oCle.dttET.Rows(0).Item("et_magaz2")) = 0 _
              AndAlso cbTipoDoc.SelectedValue <> "W" _
              AndAlso cbTipoDoc.SelectedValue <> ")" Then

            ' Applies to a newly issued document with no second warehouse and a type
            ' other than W or ")". The reopen is dropped and bCreaCarProd is raised;
            ' it was reset to False at the start.
            bRiapriDoc = False
            bCreaCarProd = True

          End If
        End If

      Else
        'NON è stato modificato...
        'cmq se sono solo uscito non devo, in questo metodo, ricaricare
        'la tabella CORPO ...
        If Not bRiapriDoc Then
          ' When the document is reopened, RiapriDoc removes the lock itself. So the
          ' lock is removed here only when no reopen follows.
          oCle.DocumentLockRemove()
          'Salvo la larghezza delle colonne ....
          Call frm.GctlSaveConfigGrid()
        End If
      End If

      'Solo se non è nuovo lo ricarico....
      If bRiapriDoc Then
        If Not fRiapriDoc() Then
          Return False
        End If
      End If

      'Funziona per l'annp di default nuovo doc
      If strAz = "N" Then
        frm.oMenu.SaveSettingBus("BNVEBOLL", "Recent", ".", "LastDocNewAnno", edAnnoDoc.Text, " ", True, True, False)
      End If

      'Collaudi
      If (strAz = "N" OrElse strAz = "U") _
              And (oCle.lModuliDittaDitt And CLE__APP.ModuliDitta.Modulo_COLLAUDI) <> 0 Then
        If Not oCle Is Nothing AndAlso Not oCle.dttEC Is Nothing Then
          If oCle.dttEC.Select("ec_flcom = 'S' AND ec_flelab = 'N'").Length > 0 Then
            ' Asks only when the rows to test (ec_flcom 'S', ec_flelab 'N') outnumber
            ' lNumRigQualit. The default answer is No.
            If oCle.dttEC.Select("ec_flcom = 'S' AND ec_flelab = 'N'").Length > lNumRigQualit Then
              If frm.oApp.MsgBoxInfoYesNo_DefNo(
                          frm.oApp.Tr(frm, 129394953846376954, "Nel documento sono presenti righe da collaudare: aprire la gestione collaudi?")) = Windows.Forms.DialogResult.Yes Then

                Dim strParameters As String = ""
                ' Fields are separated by semicolons. The number is padded on the
                ' left to 9 characters, e.g. 123 becomes six spaces followed by
                ' 123.
                strParameters = "VEBOLLAPRI;" & oCle.dttET.Rows(0).Item("et_tipork").ToString & ";" &
                        oCle.dttET.Rows(0).Item("et_anno").ToString & ";" &
                        oCle.dttET.Rows(0).Item("et_serie").ToString & ";" &
                        NTSCInt(oCle.dttET.Rows(0).Item("et_numdoc")).ToString.PadLeft(9)

                'Chiede se apre la gestione collaudi ....
                frm.oMenu.RunChild("SytaVan", "FRMSQCOLL", "", frm.DittaCorrente, "", "BNSQCOLL", Nothing, strParameters, True, True)

                ' Returning here skips RiapriFattDopoDDTSalvato below, so deferred
                ' invoices are not reopened when the user goes on to the quality
                ' testing screen.
                Return True
              End If
            End If
          End If
        End If
      End If

      'Riapro fatture differite se è stato forzato il salvataggio 'senza visionarlo'
      If bChangedTestata Then
        fRiapriFatt()
      End If

      Return True

    Catch ex As Exception
      ' After GestErr the function returns False.
      GestErr(ex, frm, "")
      Return False
    Finally
      ' RiapriDoc leaves bInRiapriDopoSalva set when ApriDoc fails or throws. This Finally
      ' clears it on every exit from Salva.
      oCle.bInRiapriDopoSalva = False
      frm.Cursor = Cursors.Default
    End Try
  End Function

  ''' <summary>
  ''' RiapriDoc (FRMVEBOLL.45.vb) of FRMVEBOLL_T and FRMVEBOLL_F: the document saved on the screen frm is opened again in its
  ''' entity oCle and dataset ds and bound to dcBoll, dcBollc and dcRighe (the rows' grid grRighe / grvRighe); fSetStato and
  ''' fBindcontrols are the window's SetStato and Bindcontrols, fNumeroPost its NumeroPost (Nothing where it has none).
  ''' </summary>
  Public Shared Function RiapriDocVersione(ByVal frm As FRM__CHIL, ByVal oCle As CLEVEBOLL, ByVal ds As DataSet, ByVal dcBoll As BindingSource,
                                           ByVal dcBollc As BindingSource, ByVal dcRighe As BindingSource, ByVal cbTipoDoc As NTSComboBox,
                                           ByVal edAnnoDoc As Control, ByVal edSerieDoc As Control, ByVal edNumDoc As Control,
                                           ByVal tlbNuovoDocDaPrec As NTSBarButtonItem, ByVal tlbSalva As NTSBarButtonItem, ByVal tlbCancella As NTSBarButtonItem,
                                           ByVal grRighe As NTSGrid, ByVal grvRighe As NTSGridView, ByVal fSetStato As Action(Of Integer, Boolean),
                                           ByVal fNumeroPost As Action, ByVal fBindcontrols As Action) As Boolean

    Dim dRowTESTA As DataRow
    Dim lSumQuant As Decimal = 0
    Dim nOldNumDoc As Integer = 0

    Try

      ' Applies to a new document whose header number differs from the screen. ApriDoc still
      ' uses the screen number; the remembered header number is put back into edNumDoc
      ' afterwards.
      If Not oCle.dttET Is Nothing AndAlso oCle.dttET.Rows.Count = 1 AndAlso
              oCle.bNew AndAlso
              NTSCInt(oCle.dttET.Rows(0).Item("et_numdoc")) <> NTSCInt(edNumDoc.Text) Then
        nOldNumDoc = NTSCInt(oCle.dttET.Rows(0).Item("et_numdoc"))
      End If

      'Reset si capisce mai la logica delle flags ....
      If Not oCle.dttET Is Nothing AndAlso oCle.dttET.Rows.Count > 0 Then
        oCle.bNew = False
        fSetStato(1, False)
      End If

      'Tutte le tlb in basso vanno abiliate
      Call frm.GctlSetVisEnab(tlbNuovoDocDaPrec, False)
      Call frm.GctlSetVisEnab(tlbNuovoDocDaPrec, True)

      ' Bindings are cleared before ApriDoc fills dsBoll again. They are restored by
      ' Bindcontrols below.
      Call frm.NTSFormClearDataBinding(frm)

      'Tolgo il LOCK per il documento corrente.
      Call oCle.DocumentLockRemove()

      ' Set only for the duration of ApriDoc. On failure it stays set until the caller
      ' clears it.
      oCle.bInRiapriDopoSalva = True

      If Not oCle.ApriDoc(frm.DittaCorrente, False, cbTipoDoc.SelectedValue.ToString,
                      NTSCInt(edAnnoDoc.Text), edSerieDoc.Text,
                      NTSCInt(edNumDoc.Text), ds) Then

        Return False

      End If

      oCle.bInRiapriDopoSalva = False

      If nOldNumDoc > 0 Then
        edNumDoc.Text = NTSCStr(nOldNumDoc)
      End If

      'Quantita' di testata.
      'Sommo la quantita' dalla tabella CORPO, escludendo le righe
      'dei componenti kit, dei kit fittizi (se richiesto) e dei codici CONAI
      '=====================================================================
      For Each dRowTESTA In ds.Tables("CORPO").Rows
        With dRowTESTA
          ' Example: rows of 5 (plain), 3 (ec_flkit "A") and 2 (code starting with
          ' CONAI, in any case) give 5. A "T" row counts unless
          ' bNoTotColliQuantSuRigheKitFittizie is set.
          If NTSCStr(.Item("ec_flkit")) <> "A" AndAlso
                  (NTSCStr(.Item("ec_flkit")) <> "T" OrElse Not oCle.bNoTotColliQuantSuRigheKitFittizie) AndAlso
                  Not NTSCStr(.Item("ec_codart")).ToUpper.StartsWith("CONAI") Then
            lSumQuant += NTSCDec(.Item("ec_quant"))
          End If
        End With
      Next dRowTESTA

      ' Rounded to the decimals returned by TrovaNdec(0).
      oCle.dttET.Rows(0).Item("xx_totquant") = ArrDbl(lSumQuant, frm.oMenu.TrovaNdec(0))
      '=====================================================================

      If oCle.bDocNonModificabile OrElse
       (oCle.bModuloCRM AndAlso oCle.bIsCRMUser AndAlso Not oCle.bAccmod) Then
        tlbSalva.Visible = False
        tlbCancella.Visible = False
        ' Sets the flag as well, so the CRM case is treated as read-only from here on.
        oCle.bDocNonModificabile = True
      Else
        'Disab solo se la form è cmq in sola lett, o conainer o sola intest
        'non mi va bene perchè lo faccio tutto nel setvisenab
        If oCle.bInterfacciaNoIntestazione Then
          Call frm.GctlSetVisible(tlbSalva)
        End If
      End If

      ' Header tables are bound and NumeroPost (where the window has it) runs before the rows
      ' are attached to the grid.
      dcBoll.DataSource = ds.Tables("TESTA")
      dcBoll.MoveFirst()

      dcBollc.DataSource = ds.Tables("TESTAC")
      dcBollc.MoveFirst()

      If fNumeroPost IsNot Nothing Then fNumeroPost()

      dcRighe.DataSource = ds.Tables("CORPO")
      grRighe.DataSource = dcRighe

      fBindcontrols()

      ' AcceptChanges runs after xx_totquant is written and the controls are bound. The
      ' reopened document therefore starts with every row Unchanged, and the computed total
      ' does not count as an edit.
      Call ds.AcceptChanges()

      'NON DA IL FOCUS AL GRID A VOLTE CI RIENTRA QUANDO
      'IL DOC NON HA RIGHE....
      If Not oCle.bInterfacciaNoIntestazione Then
        ' Focus goes to the grid only when the screen shows a header.
        grRighe.Focus()
      End If
      Call grvRighe.MoveLast()

      Return True

    Catch ex As Exception
      GestErr(ex, frm, "")
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Ripristina (FRMVEBOLL.45.vb) of FRMVEBOLL_T and FRMVEBOLL_F: the entity oCle drops the screen frm's changes (a row just
  ''' added in grvRighe / dcRighe first); fApri opens the document again where the window has no head, else fSetStato (the
  ''' window's SetStato) takes it back to its home panel with edNumDoc at 0, unless it browses documents (tlbApriDocPrec and
  ''' tlbApriDocSucc shown) and the document had changes.
  ''' </summary>
  Public Shared Function RipristinaVersione(ByVal frm As FRM__CHIL, ByVal oCle As CLEVEBOLL, ByVal grvRighe As NTSGridView, ByVal dcRighe As BindingSource,
                                            ByVal tlbApriDocPrec As NTSBarButtonItem, ByVal tlbApriDocSucc As NTSBarButtonItem, ByVal edNumDoc As NTSTextBoxNum,
                                            ByVal fApri As Action, ByVal fSetStato As Action(Of Integer, Boolean)) As Boolean

    'Record modificato (prima di ripristinare il doc)
    Dim bModifiedBefore As Boolean = oCle.bHasChangesET

    Try
      ' While bInUnload is True, Salva returns True at once without saving. The Finally
      ' always sets it back to False, including on the early returns.
      oCle.bInUnload = True

      'Se l'utente aveva aggiunto una riga ,annullataglila CLE
      'In questo modo mi evito errori successivi.
      If grvRighe.NTSGetCurrentDataRow() IsNot Nothing Then
        ' A row that was added but never saved is discarded in the business object, using
        ' the grid position and filter, before the document is restored.
        If grvRighe.NTSGetCurrentDataRow.RowState = DataRowState.Added Then
          oCle.RecordRipristina(dcRighe.Position, dcRighe.Filter)
        End If
      End If

      'Ripristino l'oggetto documento ....
      If Not oCle.RipristinaDocumento() Then
        Return False
      End If

      If oCle.bInterfacciaNoIntestazione Then
        ' With no header interface the document is opened again (here through the toolbar's
        ' Open), and the grid and number are not reset.
        fApri()
      Else
        'Salvo la larghezza delle colonne ....
        Call frm.GctlSaveConfigGrid()

        ' This early return skips SetStato(0) and the number reset. bModifiedBefore was
        ' read before RipristinaDocumento ran, so it reflects the edits being discarded.
        If tlbApriDocPrec.Visible AndAlso tlbApriDocSucc.Visible AndAlso
            bModifiedBefore = True Then
          Return True
        End If

        fSetStato(0, False)
        oCle.bInUnload = False
        edNumDoc.Text = "0"
        edNumDoc.SelectAll()

        ' (FRMVEBOLL searches its home list of documents again here; these versions have none.)
      End If

      Return True

    Catch ex As Exception
      GestErr(ex, frm, "")
      Return False
    Finally
      oCle.bInUnload = False
    End Try
  End Function

  ''' <summary>
  ''' RipristinaDocumento (FRMVEBOLL.45.vb) of FRMVEBOLL_T and FRMVEBOLL_F: with the screen frm's tab tsBoll shown, asks
  ''' (only when the entity oCle has changes) and runs fRipristina, the window's Ripristina.
  ''' </summary>
  Public Shared Function RipristinaDocumentoVersione(ByVal frm As FRM__CHIL, ByVal oCle As CLEVEBOLL, ByVal tsBoll As Control,
                                                     ByVal fRipristina As Func(Of Boolean)) As Boolean

    Dim nRet As Windows.Forms.DialogResult

    Try
      ' A hidden tab means there is nothing to restore, which counts as success.
      If Not tsBoll.Visible Then Return True

      Call frm.ValidaLastControl()

      ' Ripristina runs even when nothing changed, without asking; only an explicit No keeps
      ' the edits.
      If oCle.RecordIsChanged Then
        'RECORD CAMBIATO
        nRet = frm.oApp.MsgBoxInfoYesNo_DefYes(frm.oApp.Tr(frm,
            127791958958281250,
            "Ripristinare le modifiche apportate al documento?"))
      Else
        'RECORD NON CAMBIATO NON CHIEDO NULLA E
        'RI-SETTO LA RIGA( PER EVITARE IL RI APRI DOPO SALVA TAB DOPO )
        nRet = Windows.Forms.DialogResult.Yes
      End If

      Select Case nRet
        Case System.Windows.Forms.DialogResult.No
          Return False
        Case System.Windows.Forms.DialogResult.Yes
          frm.Cursor = Cursors.WaitCursor
          Call fRipristina()
      End Select

      ' The result of Ripristina is not passed on; True is returned once the restore is
      ' accepted.
      Return True

    Catch ex As Exception
      GestErr(ex, frm, "")
      Return False
    Finally
      frm.Cursor = Cursors.Default
    End Try
  End Function

  ''' <summary>
  ''' CheckRiapriDocSuSalva (FRMVEBOLL.25.vb) of FRMVEBOLL_T and FRMVEBOLL_F, with the screen frm's flags bInClosing and
  ''' bCreaCarProd, its menu item tlbRiapriDopoSalva and its list of documents opened dttOpens.
  ''' </summary>
  Public Shared Function RiapriDocSuSalva(ByVal frm As FRM__CHIL, ByVal oCle As CLEVEBOLL, ByVal bInClosing As Boolean, ByVal bCreaCarProd As Boolean,
                                          ByVal tlbRiapriDopoSalva As NTSBarMenuItem, ByVal dttOpens As DataTable) As Boolean
    Try
      If bInClosing Then
        Return False
      End If
      If bCreaCarProd Then
        Return False
      Else
        If oCle.bRiapriDocSuSalva = -1 Then
          Return True
        Else
          If oCle.bRiapriDocSuSalva = 1 And tlbRiapriDopoSalva.Checked = True Then
            Return True
          Else
            If Not dttOpens Is Nothing AndAlso dttOpens.Rows.Count > 1 Then
              Return True
            Else
              Return False
            End If
          End If
        End If
      End If
    Catch ex As Exception
      GestErr(ex, frm, "")
      Return False
    End Try
  End Function

  ''' <summary>
  ''' RiapriFattDopoDDTSalvato (FRMVEBOLL.53.vb) of FRMVEBOLL_T and FRMVEBOLL_F: a DDT of the entity oCle already in a deferred
  ''' invoice offers, with the company's option RisalvaDDTApriFattura, to open the invoice again (FRMVEFDIN) from the screen frm.
  ''' </summary>
  Public Shared Sub RiapriFattDopoDDT(ByVal frm As FRM__CHIL, ByVal oCle As CLEVEBOLL)
    Try

      ' Nothing happens until the header table is loaded.
      If oCle.dttET Is Nothing Then Exit Sub

      Dim oRow As DataRow = oCle.dttET.Rows(0)
      Dim strFlFatt As String = NTSCStr(oRow("et_flfatt"))
      Dim strTiporkET As String = NTSCStr(oRow("et_tipork")).ToUpper
      ' The prompt is shown only for documents flagged "S" whose type is B or M.
      If strFlFatt = "S" AndAlso (strTiporkET = "B" Or
        strTiporkET = "M") Then 'Bolla
        'Apertura fattura se flag PAR RisalvaDDTApriFattura=1
        Dim bRisalvaDDTApriFattura As Boolean = (Val(frm.oMenu.GetSettingBusDitt(frm.DittaCorrente, "BSVEBOLL", "OPZIONI", ".", "RisalvaDDTApriFattura", "0", "", "0")) <> 0)
        If bRisalvaDDTApriFattura Then
          ' The default button is No, so Enter does not open the invoice.
          If frm.oApp.MsgBoxInfoRedYesNo_DefNo(frm.oApp.Tr(frm, 129368947840644531,
                                                       "Attenzione!" & vbCrLf &
                                                       "Il documento salvato è collegato alla Fattura differita n° |" &
                                                       IIf(oRow("et_alffat").ToString.Trim = "",
                                                          CStr(oRow("et_numfat").ToString),
                                                          CStr(oRow("et_numfat").ToString & "/" & oRow("et_alffat").ToString.Trim)).ToString &
                                                       "| del |" &
                                                       NTSCDate(oRow("et_datfat")).ToShortDateString &
                                                       "|." & vbCrLf &
                                                       "Aprire il programma per rielaborarla e mantenerla allineata al D.D.T.?")) = Windows.Forms.DialogResult.Yes Then
            Dim oCallParamsFatt As New CLE__CLDP
            ' This string is parsed positionally by
            ' ReimpostaDatiChiaveDocumentoSeAZero. Field order must stay type, year,
            ' series, number.
            oCallParamsFatt.strParam = "APRI" & ";" & NTSCStr(oRow("et_tiporkfat")) & ";" &
                                      NTSCStr(oRow("et_annfat")) & ";" &
                                      NTSCStr(oRow("et_alffat")) & ";" &
                                      NTSCStr(oRow("et_numfat")) & ";"
            frm.oMenu.RunChild("SytaVan",
                            "FRMVEFDIN",
                            "",
                           frm.DittaCorrente,
                            "",
                           "BNVEFDIN",
                            oCallParamsFatt,
                           "", False, True)
          End If
        End If
      End If
    Catch ex As Exception
      GestErr(ex, frm, "")
    End Try
  End Sub

  ''' <summary>
  ''' SetUnboundFiled (FRMVEBOLL.45.vb) of FRMVEBOLL_T and FRMVEBOLL_F: on reading a new row (nStato 0) the screen frm's
  ''' fields not bound to the document, eds, go back to 0.
  ''' </summary>
  Public Shared Sub AzzeraNonLegati(ByVal frm As FRM__CHIL, ByVal nStato As Integer, ByVal eds() As NTSTextBox)
    'IN:nStato----> 0---->Lettura nuova riga
    Try
      ' Only state 0, reading a new row, does anything. Other values leave the fields as
      ' they are.
      If nStato = 0 Then
        For Each ed As NTSTextBox In eds
          ed.NTSTextDB = "0"
        Next
      End If
    Catch ex As Exception
      GestErr(ex, frm, "")
    End Try
  End Sub
End Class
