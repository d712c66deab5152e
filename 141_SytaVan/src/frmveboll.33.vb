' Toolbar handlers for the document form: each one reads the document header row
' oCleBoll.dttET.Rows(0), the current grid row or the edit controls. It then either calls a method
' on the business object oCleBoll or opens another child window through oMenu.RunChild, passing a
' parameter object or a semicolon-separated "APRI;..." string. oCleBoll, dsBoll and the header
' edit controls are the state these handlers share. Several handlers first commit the pending edit
' (ValidaLastControl) and save, because the business methods they call work on the stored data.
' Every handler sends exceptions to GestErr, so a failure shows an error instead of closing the
' form.
Imports SytaVan.CLN__STD

Partial Public Class FRMVEBOLL
  Inherits SytaVan.FRM__CHIL

#Region "Dichiarazioni"

#End Region

#Region "EVENTI MENU"
  ''' <summary>
  ''' The target depends on focus. If the grid has focus and a current row, the number is built from
  ''' header fields plus that row's number, article, descriptions and notes. Otherwise, if the
  ''' header order field has focus, row 0 and single-space placeholders are passed instead. If
  ''' neither has focus, only an information message is shown.
  ''' </summary>
  Public Overridable Sub tlbGenNumComm_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGenNumComm.ItemClick
    ' Starts as a single space. After the call, whatever value this variable holds is written to
    ' the sub-number field, in both the row and the header branch.
    Dim nNuovoNumprg As String = " "

    Dim wMessaggiErrore As String = ""
    Dim wErrore As String = ""

    Try

      Dim drCur As DataRow

      ' Uses And, not AndAlso, so both conditions are always evaluated.
      If Me.grRighe.Focused And grvRighe.NTSGetCurrentDataRow IsNot Nothing Then
        drCur = grvRighe.NTSGetCurrentDataRow

        ' Here the message argument is a literal empty string, so no message label is updated. The
        ' header branch passes wMessaggiErrore and shows it in lbXx_commeca.
        grvRighe.NTSGetCurrentDataRow("ec_commeca") = DirectCast(oCleBoll.oCleComm, CLELBMENU).GeneraNumCommeca(DittaCorrente, oCleBoll.dttET.Rows(0).Item("et_tipork").ToString(),
                                                                                                                NTSCInt(oCleBoll.dttET.Rows(0).Item("et_anno")),
                                                                                                                oCleBoll.dttET.Rows(0).Item("et_serie").ToString(),
                                                                                                                NTSCInt(oCleBoll.dttET.Rows(0).Item("et_numdoc")),
                                                                                                                NTSCInt(drCur.Item("ec_riga")),
                                                                                                                NTSCInt(oCleBoll.dttET.Rows(0).Item("et_tipobf")),
                                                                                                                NTSCInt(oCleBoll.dttET.Rows(0).Item("et_conto")),
                                                                                                                NTSCStr(drCur.Item("ec_codart")),
                                                                                                                NTSCStr(drCur.Item("ec_descr")),
                                                                                                                NTSCStr(drCur.Item("ec_desint")),
                                                                                                                NTSCStr(drCur.Item("ec_note")),
                                                                                                                NTSCDate(oCleBoll.dttET.Rows(0).Item("et_datdoc")).ToShortDateString(),
                                                                                                                nNuovoNumprg, "D", "", wErrore)
        grvRighe.NTSGetCurrentDataRow("ec_subcommeca") = nNuovoNumprg
        ' wErrore is checked only after the values are written, so a returned error is shown
        ' without undoing the assignment to the row.
        If Not wErrore = "" Then
          oApp.MsgBoxErr(wErrore)
        End If

      Else
        If edEt_commeca.Focused Then
          ' The result is converted with ToString and written straight into the header text box.
          ' The header row itself is not assigned here.
          edEt_commeca.Text = DirectCast(oCleBoll.oCleComm, CLELBMENU).GeneraNumCommeca(DittaCorrente, oCleBoll.dttET.Rows(0).Item("et_tipork").ToString(),
                                                                                       NTSCInt(oCleBoll.dttET.Rows(0).Item("et_anno")),
                                                                                       oCleBoll.dttET.Rows(0).Item("et_serie").ToString(),
                                                                                       NTSCInt(oCleBoll.dttET.Rows(0).Item("et_numdoc")), 0,
                                                                                       NTSCInt(oCleBoll.dttET.Rows(0).Item("et_tipobf")),
                                                                                       NTSCInt(oCleBoll.dttET.Rows(0).Item("et_conto")), " ", " ", " ", " ",
                                                                                       NTSCDate(oCleBoll.dttET.Rows(0).Item("et_datdoc")).ToShortDateString(),
                                                                                       nNuovoNumprg, "D", wMessaggiErrore, wErrore).ToString

          lbXx_commeca.Text = wMessaggiErrore
          edEt_subcommeca.Text = nNuovoNumprg
          If Not wErrore = "" Then
            oApp.MsgBoxErr(wErrore)
          End If
        Else
          oApp.MsgBoxInfo(oApp.Tr(Me, 128552466709324500, "Posizionarsi su una riga di griglia con articolo impostato o nel campo 'Commessa' della testata del documento"))
        End If
      End If

    Catch ex As Exception
      GestErr(ex, Me)
    Finally

    End Try

  End Sub

  ''' <summary>
  ''' Opens the document navigation child, identifying the current document with a fixed-width
  ''' parameter string.
  ''' </summary>
  Public Overridable Sub tlbNavigazDoc_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNavigazDoc.ItemClick
    Dim strParam As String = ""

    Try

      ' A new document is not yet saved, so it cannot be identified to the navigation window.
      If oCleBoll.bNew Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 128554237315694937, "Funzionalità non abilitata sui nuovi documenti"), True)
        Exit Sub
      End If

      ' Numbers are zero-padded to 9 digits: document number 123 becomes "000000123", and an
      ' account of 0 becomes "000000000". PadRight(1) turns an empty series into one space. The
      ' date is already 10 characters as dd/MM/yyyy, so the Right of the space-prefixed string
      ' keeps it unchanged. The last field is "4" for document types D, K, £ and (, and "2" for
      ' all others.
      strParam = "APRI;" & oCleBoll.dttET.Rows(0).Item("et_tipork").ToString() & ";" &
                 edAnnoDoc.Text & ";" &
                 edSerieDoc.Text.PadRight(1) & ";" &
                 Microsoft.VisualBasic.Right(NTSCInt(edNumDoc.Text).ToString.PadLeft(9, "0"c), 9) & ";" &
                 Microsoft.VisualBasic.Right(NTSCInt(oCleBoll.dttET.Rows(0).Item("et_conto")).ToString.PadLeft(9, "0"c), 9) & ";" &
                 Microsoft.VisualBasic.Right("          " & NTSCDate(edet_datdoc.Text).ToString("dd/MM/yyyy"), 10) & ";" &
                 "000000000;0000;0000; ;000000000;0000;" &
                    IIf(oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "D" Or
                        oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "K" Or
                        oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "£" Or
                        oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "(", "4", "2").ToString

      oMenu.RunChild("BS__FLDO", "CLS__FLDO", oApp.Tr(Me, 128154847220982619, "Navigazione Documentale"), DittaCorrente, "", "", Nothing, strParam, True, True)

    Catch ex As Exception
      GestErr(ex, Me)
    Finally

    End Try

  End Sub
#End Region

  ''' <summary>
  ''' Stores a PVR identifier typed by the user into the header. This is allowed only for document
  ''' type "L".
  ''' </summary>
  Public Overridable Sub tlbImportaPVR_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImportaPVR.ItemClick
    Dim wIdentificativo As String = ""

    Try

      If Not oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "L" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128689831454531250, "Funzione utilizzabile solo con 'Fatture immediate ricevute'!"))
        Exit Sub
      End If

      wIdentificativo = oApp.InputBoxNew(oApp.Tr(Me, 128689831802812500, "Inserire L'identificativo PVR completo."), "")
      ' Blank or whitespace-only input leaves the header untouched. Otherwise the trimmed value is
      ' stored in full in et_anindir, and only its first 30 characters go into et_andescr2.
      If wIdentificativo.Trim.Length > 0 Then
        wIdentificativo = wIdentificativo.Trim
        oCleBoll.dttET.Rows(0).Item("et_andescr2") = Microsoft.VisualBasic.Left(wIdentificativo, 30)
        oCleBoll.dttET.Rows(0).Item("et_anindir") = wIdentificativo
      End If

    Catch ex As Exception
      GestErr(ex, Me)
    Finally

    End Try

  End Sub

  ''' <summary>
  ''' Lets the user reset the document total to a given value, or lower it by a percentage or by an
  ''' amount. The resulting target total is then passed to oCleBoll.RettificaTotdoc.
  ''' </summary>
  Public Overridable Sub tlbRettificaTotdoc_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRettificaTotdoc.ItemClick

    Dim nAzione As Integer = 0
    Dim nNuovoTotdoc As Decimal = 0
    Dim oFrm As FRMVERTTD = Nothing

    Try
      If cbTipoDoc.SelectedValue = "T" Or cbTipoDoc.SelectedValue = "I" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128687225445937500, "Funzionalità non disponibile su documenti di tipo 'Carico di produzione' e 'Riemissione Ricevute fiscali'."))
        Exit Sub
      End If

      ' Commits the control being edited and saves the current row before the dialog. If
      ' RecordSalva fails, nothing else happens.
      ValidaLastControl()

      If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub

      tsBoll.SelectedTabPageIndex = 2

      ' The dialog gets the same business object and a label showing the current total. That is
      ' the foreign-currency total when edEt_valuta is nonzero, and the base total otherwise.
      oFrm = NTSNewFormModal("FRMVERTTD")
      oFrm.Init(oMenu, Nothing, DittaCorrente, Nothing)
      oFrm.oCleBoll = oCleBoll

      'inizializzo controlli
      oFrm.lbAttuale.Text = oApp.Tr(Me, 128687238887656250, "Totale documento |" & IIf(NTSCInt(edEt_valuta.Text) = 0, edEt_totdoc.Text,
                                                                                       edEt_totdocv.Text).ToString & "| - valuta |" & edEt_valuta.Text & "|")

      oFrm.ShowDialog()

      ' Cancelling the dialog leaves the document unchanged.
      If Not oFrm.bOk Then Exit Sub

      'determino l'operazione richiesta
      If oFrm.opDiventi.Checked Then
        nAzione = 0
        nNuovoTotdoc = NTSCDec(oFrm.edDiventi.Text)
      End If

      If oFrm.opDiminuiscaDel.Checked Then
        nAzione = 1

        If NTSCInt(edEt_valuta.Text) <> 0 Then
          ' The percentage reduction is rounded to the decimals of the document currency. For
          ' example, a total of 200.00 with 10 entered gives 200 - 200*0.10 = 180.00.
          nNuovoTotdoc = ArrDbl(NTSCDec(edEt_totdocv.Text) - NTSCDec(edEt_totdocv.Text) * (NTSCDec(oFrm.edDiminuiscaDel.Text) / 100),
                                oMenu.TrovaNdec(NTSCInt(edEt_valuta.Text)))
        Else
          nNuovoTotdoc = ArrDbl(NTSCDec(edEt_totdoc.Text) - NTSCDec(edEt_totdoc.Text) * (NTSCDec(oFrm.edDiminuiscaDel.Text) / 100),
                                oMenu.TrovaNdec(0))
        End If

      End If

      If oFrm.opDiminuiscaDi.Checked Then
        nAzione = 2

        If NTSCInt(edEt_valuta.Text) <> 0 Then
          ' The amount reduction is not rounded. For example, 200.00 minus 30 gives 170.00.
          nNuovoTotdoc = NTSCDec(edEt_totdocv.Text) - NTSCDec(oFrm.edDiminuiscaDi.Text)
        Else
          nNuovoTotdoc = NTSCDec(edEt_totdoc.Text) - NTSCDec(oFrm.edDiminuiscaDi.Text)
        End If

      End If

      ' A computed total of zero is never applied. This covers no option selected, a 100%
      ' reduction, or "becomes 0".
      If nNuovoTotdoc = 0 Then Exit Sub

      oCleBoll.RettificaTotdoc(nNuovoTotdoc)

    Catch ex As Exception
      GestErr(ex, Me)
    Finally
      ' The modal form is disposed on every path, including an early Exit Sub after it was
      ' created.
      If oFrm IsNot Nothing Then
        oFrm.Dispose()
      End If
      oFrm = Nothing
    End Try

  End Sub

  ''' <summary>
  ''' Recalculates document conditions through the options chosen in FRMMGRICA. It can then restore
  ''' the negative sign of prices that the recalculation turned positive, and optionally
  ''' recalculates the CONAI price.
  ''' </summary>
  Public Overridable Sub tlbRicalcPrzScnPro_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicalcPrzScnPro.ItemClick
    Dim strRicalclPrz As String = ""
    Dim oPar1 As New CLE__CLDP
    Dim dtbAppoper As New DataTable
    Dim dtrAppo() As DataRow = Nothing

    Try

      ' Documents whose tm_retail flag is "S" are refused before anything is changed.
      If NTSCStr(oCleBoll.dttETC.Rows(0).Item("tm_retail")) = "S" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 132562120200595744, "Funzione non disponibile sui documenti creati da GPV."))
        Exit Sub
      End If

      ' A snapshot of the row table is taken before recalculation, but only when signs must be
      ' kept. It is the only source of the original signs used below.
      If oCleBoll.bMantieniSegnoDopoRicalcPrz Then dtbAppoper = dsBoll.Tables("CORPO").Copy

      oPar1.strNomProg = "BSVEBOLL"
      oMenu.RunChild("SytaVan", "FRMMGRICA", "", DittaCorrente, "", "BNMGDOCU", oPar1, "", True, True)

      ' bPar1 is True only when the user confirmed the options window. ctlPar1 carries the chosen
      ' options to the business object.
      If oPar1.bPar1 = True Then

        oCleBoll.dtoRicalcolaDoc = oPar1.ctlPar1

        Cursor.Current = Cursors.WaitCursor
        oCleBoll.RicalcolaCondizioniDocumento(grvRighe.NTSGetCurrentDataRow)
        Cursor.Current = Cursors.Default

        ' Reads the saved "RicalcPrezzi" choice, defaulting to "S". Sign restoring and the CONAI
        ' recalculation run only when prices were recalculated.
        strRicalclPrz = oMenu.GetSettingBus("BSVEBOLL", "RECENT", ".", "RicalcPrezzi", "S", ".", "S")
        If oCleBoll.bMantieniSegnoDopoRicalcPrz AndAlso strRicalclPrz = "S" Then
          For nIndex As Integer = 0 To oCleBoll.dttEC.Rows.Count - 1
            With oCleBoll.dttEC.Rows(nIndex)
              ' Each current row is matched to its snapshot by ec_riga. Rows without a match keep
              ' their new values.
              dtrAppo = dtbAppoper.Select("ec_riga = " & NTSCInt(.Item("ec_riga")))
              If dtrAppo.Length > 0 Then
                ' A price is negated only when it was negative before and is positive now. For
                ' example, -10 before and 12 after becomes -12, while a new value of 0 stays 0.
                ' The same rule is applied to the four price columns independently.
                If (NTSCDec(dtrAppo(0).Item("ec_prezzo")) < 0 AndAlso NTSCDec(.Item("ec_prezzo")) > 0) Then .Item("ec_prezzo") = NTSCDec(.Item("ec_prezzo")) * -1
                If (NTSCDec(dtrAppo(0).Item("ec_preziva")) < 0 AndAlso NTSCDec(.Item("ec_preziva")) > 0) Then .Item("ec_preziva") = NTSCDec(.Item("ec_preziva")) * -1
                If (NTSCDec(dtrAppo(0).Item("ec_prezvalc")) < 0 AndAlso NTSCDec(.Item("ec_prezvalc")) > 0) Then .Item("ec_prezvalc") = NTSCDec(.Item("ec_prezvalc")) * -1
                If (NTSCDec(dtrAppo(0).Item("ec_prelist")) < 0 AndAlso NTSCDec(.Item("ec_prelist")) > 0) Then .Item("ec_prelist") = NTSCDec(.Item("ec_prelist")) * -1
              End If
            End With
          Next
        End If

        If strRicalclPrz = "S" Then oCleBoll.RicalcolaPrezzoCONAI()

      End If

    Catch ex As Exception
      Cursor.Current = Cursors.Default
      GestErr(ex, Me)
    Finally
      Cursor.Current = Cursors.Default
      'libera oggetti
      oPar1 = Nothing
      ' dtbAppoper is always created as a new table, so clearing and disposing it is valid even
      ' when no snapshot was copied.
      dtbAppoper.Clear()
      dtbAppoper.Dispose()
      dtrAppo = Nothing
    End Try

  End Sub

  Public Overridable Sub tlbSchedatrasporto_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSchedatrasporto.ItemClick

    Try

      ' CheckAperturaSchetrasp decides whether the transport form may open. A False result stops
      ' silently here.
      If Not oCleBoll.CheckAperturaSchetrasp(False, False) Then Exit Sub

      ApriSchedaTrasp(False)

    Catch ex As Exception
      GestErr(ex, Me)
    End Try

  End Sub

  Public Overridable Sub tlbSkype_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSkype.ItemClick
    Dim oPar1 As New CLE__CLDP ' x passaggio parametri
    Try

      ' Without a customer/supplier account, nothing is opened. Otherwise the child gets "C" and
      ' the account code.
      If NTSCInt(edEt_conto.Text) = 0 Then Exit Sub

      oPar1.strPar1 = "C"
      oPar1.dPar1 = NTSCInt(edEt_conto.Text)

      oMenu.RunChild("SytaVan", "FRM__SKYP", "", DittaCorrente, "", "BN__SKYP", oPar1, "", False, True)

    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

  Public Overridable Sub tlbRicTotColliPesi_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicTotColliPesi.ItemClick
    Try

      oCleBoll.CalcolaColliPesi()

    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

  ''' <summary>
  ''' Opens the header notes in a large text editor and writes the returned text back to et_notecf
  ''' of the TESTA row.
  ''' </summary>
  Public Overridable Sub tlbNoteDitta_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNoteDitta.ItemClick
    Dim dtrCondCom As DataRow

    Try
      dtrCondCom = dsBoll.Tables("TESTA").Rows(0)
      dtrCondCom("et_notecf") = Me.NTSBigBox(NTSCStr(dtrCondCom("et_notecf")), oApp.Tr(Me, 131527866200975836, "Note Ditta"), 0, True, False, False)
      dtrCondCom = Nothing
    Catch ex As Exception
      GestErr(ex, Me)
    End Try

  End Sub

  ''' <summary>
  ''' Sends the document to the automatic warehouse after the user confirms.
  ''' </summary>
  Public Overridable Sub tlbInviaMga_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInviaMga.ItemClick
    Dim bOrigineHasChangesAnagrafica As Boolean

    Try

      Me.ValidaLastControl()

      ' Unsaved header changes force a save first, and the document is then reopened after
      ' sending. Without changes, only TestInvioMagazzinoAutomatico is run as a precondition.
      If oCleBoll.bHasChangesET Then
        bOrigineHasChangesAnagrafica = True
        If Not Salva(0, False) Then Exit Sub

      Else
        If Not oCleBoll.TestInvioMagazzinoAutomatico() Then
          Exit Sub
        End If
      End If

      If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 131188390159407027, "Inviare il documento corrente al magazzino automatico?")) <> Windows.Forms.DialogResult.Yes Then Exit Sub

      If Not oCleBoll.InviaAMga("U", False) Then Exit Sub
      oApp.MsgBoxInfo(oApp.Tr(Me, 131660929796996590, "Invio al magazzino automatico completato."), True)
      ' After a save-and-send, the whole document is reloaded. Otherwise only the
      ' warehouse-related data is refreshed.
      If bOrigineHasChangesAnagrafica Then
        RiapriDoc()
      Else
        DatiMagazzinoAutomatico()
      End If
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

  ''' <summary>
  ''' Opens, in a new instance of this form, the warehouse document produced by the send. It uses
  ''' the first reference row only.
  ''' </summary>
  Public Overridable Sub tlbApriDocTrasfMga_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDocTrasfMga.ItemClick
    Dim dtbRif As DataTable
    Dim oParFrm As CLE__CLDP

    Try

      dtbRif = oCleBoll.RiferimentiBollaMga()

      ' An empty reference table means nothing has been sent yet.
      If dtbRif.Rows.Count = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 131205793958169664, "Non è ancora stato effettuato l'invio al magazzino automatico"))
        Exit Sub
      End If

      oParFrm = New CLE__CLDP
      oParFrm.strParam = String.Format("APRI;{0};{1};{2};{3}", NTSCStr(dtbRif.Rows(0).Item("mm_tipork")),
                                                               NTSCInt(dtbRif.Rows(0).Item("mm_anno")),
                                                               NTSCStr(dtbRif.Rows(0).Item("mm_serie")),
                                                               NTSCInt(dtbRif.Rows(0).Item("mm_numdoc")))
      ' The plant code of the current document is passed along, so the opened document uses the
      ' same one.
      oParFrm.nCodStab = oCleBoll.dtoGestStab.nCodStab
      oMenu.RunChild("SytaVan", "FRMVEBOLL", "", DittaCorrente, "", "BNVEBOLL", oParFrm, "", False, True)

    Catch ex As Exception
      GestErr(ex, Me)
    End Try

  End Sub

  ''' <summary>
  ''' Does the reverse of the previous handler: from a warehouse document, it opens the original
  ''' document that was sent.
  ''' </summary>
  Public Overridable Sub NtsBarMenuItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDocOriginaleDaTrasfMGA.ItemClick
    Dim dtbRif As DataTable
    Dim oParFrm As CLE__CLDP

    Try
      dtbRif = oCleBoll.RiferimentiDocumentoOriginaleDaBollaMga()

      ' No rows, or a referenced number of 0, both count as no original document.
      If dtbRif.Rows.Count = 0 OrElse NTSCInt(dtbRif.Rows(0).Item("mm_mganum")) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 131205793958169665, "Non è stato trovato il documento originale"))
        Exit Sub
      End If

      oParFrm = New CLE__CLDP
      oParFrm.strParam = String.Format("APRI;{0};{1};{2};{3}", NTSCStr(dtbRif.Rows(0).Item("mm_mgatipo")),
                                                               NTSCInt(dtbRif.Rows(0).Item("mm_mgaanno")),
                                                               NTSCStr(dtbRif.Rows(0).Item("mm_mgaserie")),
                                                               NTSCInt(dtbRif.Rows(0).Item("mm_mganum")))
      oParFrm.nCodStab = oCleBoll.dtoGestStab.nCodStab
      oMenu.RunChild("SytaVan", "FRMVEBOLL", "", DittaCorrente, "", "BNVEBOLL", oParFrm, "", False, True)
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

End Class
