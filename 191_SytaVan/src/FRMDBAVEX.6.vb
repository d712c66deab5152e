Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Threading
Imports Microsoft.Win32
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTabControl
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.Utils.Menu

Partial Public Class FRMDBAVEX
  Inherits FRM__CHIL

  ''' <summary>
  ''' Validates a batch of barcodes picked in FRMDBATLV and, if all pass, puts them into edIdRiga as
  ''' one semicolon-separated list. Any rejection or exception returns False, and the dialog form is
  ''' always disposed.
  ''' </summary>
  Public Overridable Function AvviaLavorazioniMultiple() As Boolean
    Dim dsAvlavp As DataSet = Nothing
    Dim i, j As Integer
    Dim frmAtlv As FRMDBATLV = Nothing
    Dim sCentroPrec As String = ""
    Dim oFilterAtlv As New CLE__CLDP
    Try
      frmAtlv = NTSNewFormModal("FRMDBATLV")
      If Trim(edIdRiga.Text) <> "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128843508875633164, "Per accedere a questa funzione occorre che il campo 'ID riga di lavorazione' sia vuoto"))
        Return False
      End If

      'Controllo che l'operatore non abbia altre lavorazioni in corso:
      oCleAvex.AvviaLavorazioniMultipleGetAvlavp(edCodcope.Text, dsAvlavp)
      If dsAvlavp.Tables("AVLAVP").Rows.Count <> 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128843509111560704, "L'operatore selezionato ha già altre lavorazioni in corso: chiudere prima le attività precedentemente avviate"))
        Return False
      End If

      ' This is cleared before the dialog and read back after ShowDialog. If it is still blank, no
      ' job was returned and the method stops.
      oCleAvex.strLavorazioni = ""

      frmAtlv.Init(oMenu, oFilterAtlv, DittaCorrente, Nothing)
      'Progetto7820
      frmAtlv.InitEntity(oCleAvex)
      frmAtlv.ShowDialog()
      If Trim(oCleAvex.strLavorazioni) = "" Then Return False

      ' The list is normalised before splitting. For example "a;;b;" becomes "A;B", so a doubled
      ' or trailing separator gives no empty entry.
      oCleAvex.strLavorazioni = Trim(UCase(oCleAvex.strLavorazioni))
      oCleAvex.strLavorazioni = Replace(oCleAvex.strLavorazioni, ";;", ";")
      If Strings.Right(oCleAvex.strLavorazioni, 1) = ";" Then oCleAvex.strLavorazioni = Strings.Left(oCleAvex.strLavorazioni, Len(oCleAvex.strLavorazioni) - 1)
      Dim ab As String() = Split(Trim(oCleAvex.strLavorazioni), ";")
      ' Every pair is compared. Entries are already upper-case, so barcodes that differ only in
      ' case count as duplicates.
      For i = 0 To UBound(ab)
        For j = 0 To UBound(ab)
          If ab(i) = ab(j) And i <> j Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128843509317977784, "ATTENZIONE: sono stati inseriti più barcode uguali. Elaborazione interrotta"))
            Return False
          End If
        Next
      Next

      ' Walks from the last barcode back to the first. On the first pass sCentroPrec is still
      ' empty, so the centre comparison is skipped only when i equals UBound(ab). Every later
      ' barcode must match the centre of the one checked before it.
      For i = UBound(ab) To 0 Step -1
        If oCleAvex.bIdro Then
          If Not oCleAvex.CheckIdRigaFormaIdro(ab(i)) Then
            edIdRiga.Enabled = True
            Return False
          End If
        Else
          If Not oCleAvex.CheckIdRigaForma(ab(i)) Then
            edIdRiga.Enabled = True
            Return False
          End If
        End If

        'Controllo che il barcode sia collegato a un ordine con centro di lavoro non vuoto:
        oCleAvex.AvviaLavorazioniMultipleGetAttivit(dsAvlavp)
        If dsAvlavp.Tables("ATTIVIT").Rows.Count = 0 Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128843509676475224, "ATTENZIONE: il barcode '|" & ab(i) & "|' non è collegato a nessun ordine di produzione aperto, oppure nell'ordine non è indicato lo stesso centro di lavoro. Elaborazione interrotta."))
          Return False
        End If

        'Controllo che tutti i barcode siano collegati a ordini che hanno lo stesso centro di lavoro:
        If NTSCStr(dsAvlavp.Tables("ATTIVIT").Rows(0)("as_codcent")) <> sCentroPrec And i <> UBound(ab) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128843509999528884, "ATTENZIONE: sono stati inserite delle lavorazioni da eseguire su centri di lavoro diversi. Elaborazione interrotta"))
          Return False
        End If
        sCentroPrec = NTSCStr(dsAvlavp.Tables("ATTIVIT").Rows(0)("as_codcent"))
        ' This is overwritten on each pass. Because all centres must match to get this far, the
        ' value left at the end is the centre shared by the whole list.
        oCleAvex.dCentroLav = NTSCInt(dsAvlavp.Tables("ATTIVIT").Rows(0)("as_codcent"))
      Next

      ' This second pass runs only after every barcode has passed the format and centre checks.
      ' One barcode already started aborts the whole batch.
      For i = 0 To UBound(ab)
        oCleAvex.AvviaLavorazioniMultipleGetAvlavp2(ab(i), dsAvlavp)
        If dsAvlavp.Tables("AVLAVP").Rows.Count <> 0 Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128843510223121364, "ATTENZIONE: tra i barcode inseriti alcuni sono già in stato di 'AVVIATO'. Elaborazione interrotta"))
          Return False
        End If
      Next

      ' The list is written back in its normalised form and locked. CheckIdriga treats it as a
      ' list only while it is longer than 20 characters and contains a semicolon.
      edIdRiga.Text = Trim(oCleAvex.strLavorazioni)
      edIdRiga.Enabled = False
      ' This is disabled so the multiple start cannot run again on a list already loaded.
      tlbAvvioMultiplo.Enabled = False
      Return True
    Catch ex As Exception
      Dim nRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      If Not frmAtlv Is Nothing Then
        frmAtlv.Dispose()
      End If
      frmAtlv = Nothing
    End Try
  End Function


  ''' <summary>
  ''' The order matters: the barcode check uses the operator already accepted, and the centre and
  ''' action setup come before the quantities. Any failure or exception returns False.
  ''' </summary>
  Public Overridable Function CheckSelection() As Boolean
    Try
      If Not CheckCodcope() Then
        Return False
      End If
      If Not CheckCodcopeSupp() Then
        Return False
      End If
      If Not CheckIdriga() Then
        Return False
      End If
      If Not CheckCentro(True) Then
        Return False
      End If
      If Not CheckQtaBuona(True) Then
        Return False
      End If
      If Not CheckQtaScartata(True) Then
        Return False
      End If
      Return True
    Catch EX As Exception
      Dim nRis As String = GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function


  Public Overridable Function CheckIdriga() As Boolean
    Try
      If bNonvalidare Then
        Return True
      End If

      'Devo controllare e scomporre il barcode?
      If Len(edIdRiga.Text) > 20 And InStr(1, edIdRiga.Text, ";", CompareMethod.Text) > 0 Then
        If Not cmdElabora.Enabled Then
          SetStato(1)
          If edCentro.Enabled Then edCentro.Focus()
        End If
        Return True
      End If

      ' The barcode is upper-cased before the checks, the same normalisation applied to
      ' multi-barcode lists.
      edIdRiga.Text = UCase(edIdRiga.Text)
      If oCleAvex.bIdro Then
        If oCleAvex.CheckIdRigaFormaIdro(edIdRiga.Text) = False Then
          edIdRiga.Focus()
          Return False
        End If
      Else
        If oCleAvex.CheckIdRigaForma(edIdRiga.Text) = False Then
          edIdRiga.Focus()
          Return False
        End If
      End If

      If Not oCleAvex.CheckIdriga(edIdRiga.Text, edCodcope.Text) Then
        edIdRiga.Focus()
        Return False
      End If

      ' Activity data is read only while the action group is still disabled, before CheckCentro
      ' enables it. dQtaResidua then takes edQtaBuona as it stands after LeggiAttivit.
      If Not fmAzione.Enabled Then
        If Not LeggiAttivit() Then
          If edIdRiga.Enabled Then edIdRiga.Focus()
          Return False
        End If

        oCleAvex.dQtaResidua = NTSCDec(edQtaBuona.Text)

      End If
      'Passo al campo successivo solo se è visibile e abilitato: 
      '  - se la lavorazione e' serializzata allora posso passare direttamente a supporto;
      '  - se la lavorazione è serializzata e almeno un ODL ha più di un collo allora l'avanzamento deve essere fatto collo per collo
      If ckSupporto.Enabled Then
        If ckSupporto.Enabled And ckSupporto.Visible Then ckSupporto.Focus()
        Return True
      ElseIf edCentro.Enabled Then
        'Focus rimesso al programma chiamante
        Return True
      ElseIf edIdRiga.Enabled Then
        edIdRiga.Focus()
        Return True
      ElseIf edCodcope.Enabled Then
        edCodcope.Focus()
        Return True
      End If

      Return True
    Catch EX As Exception
      Dim nRis As String = GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

  Public Overridable Function CheckCodcope() As Boolean
    Try
      If Not edCodcope.Enabled Then
        Return True
      End If
      If Not oCleAvex.CheckCodcope(edCodcope.Text, lbXx_Codcope.Text, edIdRiga.Text) Then
        SetStato(0)
        edCodcope.Focus()
        Return False
      End If

      ' Code 0 passes validation but leaves the field open and changes nothing else.
      If NTSCInt(edCodcope.Text) = 0 Then Return True

      edCodcope.Enabled = False
      tlbImpostazManuale.Enabled = False
      ' @@@PERFO - distribuisco
      edCodcopeSupp.Text = edCodcope.Text
      lbXx_CodcopeSupp.Text = lbXx_Codcope.Text
      edIdRiga.Enabled = True
      edIdRiga.Focus()
      '
      'con la gestione semplificata non metterei il ckSinteti e lo mostrerei come voce di menu che tenesse il focus nell'app:
      'checkbox nel menu
      tlbVisVersato.Enabled = False
      tlbVersa.Enabled = False
      cmdVersa.Enabled = False
      'metto a False il controllo della variabile globale indipendentemente dal valore che poteva avere prima
      If Not oCleAvex.bAvanzamentoUnico And Not tlbImpostazManuale.Checked Then GctlSetVisEnab(tlbAvvioMultiplo, False)
      Return True
    Catch EX As Exception
      Dim nRis As String = GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

  Public Overridable Function CheckQtaBuona(ByVal bAggiorna As Boolean) As Boolean
    Try
      ' A disabled quantity field counts as valid. bAggiorna is passed through to the entity
      ' unchanged.
      If Not edQtaBuona.Enabled Then Return True

      If Not oCleAvex.CheckQtaBuona(bAggiorna, edQtaBuona.Text, edQtaScartata.Text, edQtaTotale.Text, ckASaldo.Checked) Then
        edQtaBuona.Focus()
        Return False
      End If
      Return True
    Catch EX As Exception
      Dim nRis As String = GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

  Public Overridable Function CheckQtaScartata(ByVal bAggiorna As Boolean) As Boolean
    Try
      If Not edQtaScartata.Enabled Then Return True

      If Not oCleAvex.CheckQtaScartata(bAggiorna, edQtaBuona.Text, edQtaScartata.Text, edQtaTotale.Text, ckASaldo.Checked) Then
        edQtaScartata.Focus()
        Return False
      End If
      Return True
    Catch EX As Exception
      Dim nRis As String = GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

  Public Overridable Function CheckCentro(ByVal bPreSalva As Boolean) As Boolean
    Try
      If bNonvalidare Then
        Return True
      End If
      ' A disabled centre resets the field to 0 and goes to state 4, but still returns False.
      ' CheckSelection therefore fails while the centre is disabled.
      If Not edCentro.Enabled Then
        edCentro.Text = "0"
        lbXx_Centro.Text = ""
        SetStato(4)
        Return False
      End If

      ' nAzione is set from the radio choice before the entity checks the centre. With no option
      ' checked it keeps its previous value.
      If opAzione0.Checked Then oCleAvex.nAzione = 0
      If opAzione1.Checked Then oCleAvex.nAzione = 1
      If opAzione2.Checked Then oCleAvex.nAzione = 2
      If opAzione3.Checked Then oCleAvex.nAzione = 3
      'Fix 19228 - Non si riescono ad avviare le lavorazioni successive - inizio
      If Not oCleAvex.CheckCentro(edCentro.Text, lbXx_Centro.Text) Then
        edCentro.Text = "0"
        lbXx_Centro.Text = ""
        SetStato(4)
        If edCentro.Enabled Then edCentro.Focus()
        Return False
      End If
      'Fix 19228 - Non si riescono ad avviare le lavorazioni successive - fine
      cmdVersa.Enabled = False
      tlbVersa.Enabled = False

      fmAzione.Enabled = True

      ' In state 1 the action is forced to opAzione0 and focus goes to cmdElabora.
      If nStato = 1 Then
        GctlSetVisEnab(opAzione0, False)
        GctlSetVisEnab(fmAzione, False)
        opAzione0.Checked = True
        GctlSetVisEnab(cmdElabora, False)
        GctlSetVisEnab(tlbSalva, False)
        cmdElabora.Focus()
      End If

      If nStato = 2 Or nStato = 3 Then
        GctlSetVisEnab(edQtaBuona, False)
        GctlSetVisEnab(edQtaScartata, False)
        GctlSetVisEnab(edTempoImpiegato, False)
        GctlSetVisEnab(edNote, False)
        GctlSetVisEnab(ckASaldo, False)
        GctlSetVisEnab(ckModicaMat, False)
        GctlSetVisEnab(cbCausSosp, False)
        GctlSetVisEnab(cmdElabora, False)
        GctlSetVisEnab(tlbSalva, False)
        If oCleAvex.strTipork = "H" Then GctlSetVisEnab(opAzione1, False)
        ' This applies only when the main and support operators are the same. On a final phase,
        ' opAzione3 is then affected for Idro only with tipork H, and otherwise only when the
        ' operator's role is not 2.
        If edCodcope.Text = edCodcopeSupp.Text Then
          GctlSetVisEnab(opAzione2, False)
          'Fix 18778 - Sono attivi entrambi gli operatori sull'ODL quadrabile - Inizio
          'Fix 18904 - E' stato selezionato il comando di versamento della quantità ma poi è stata selezionata l'opzione "Ritorna in Lavoro" - Inizio
          'prima cosa verifico se ho a che fare con una stampante idro
          If oCleAvex.bIdro Then
            If oCleAvex.bFaseFinale AndAlso oCleAvex.strTipork = "H" Then GctlSetVisEnab(opAzione3, False)
            'Fix 18778 - Sono attivi entrambi gli operatori sull'ODL quadrabile - Fine
          Else
            'Fix 20035\8 Se sono un capo commessa questa possibilità è esclusa
            If oCleAvex.bFaseFinale And oCleAvex.nRuoloOperatore <> 2 Then GctlSetVisEnab(opAzione3, False)
            'Fix 18904 - E' stato selezionato il comando di versamento della quantità ma poi è stata selezionata l'opzione "Ritorna in Lavoro" - Fine
          End If
        End If
        Dim dsSetClienze As DataSet = Nothing

        oCleAvex.CheckCentro2(dsSetClienze)
        ' Any AVLAVP row from CheckCentro2 disables the quantities, time, material change and
        ' opAzione3, and clears ckModicaMat.
        If dsSetClienze.Tables("AVLAVP").Rows.Count > 0 Then
          edQtaBuona.Enabled = False
          edQtaScartata.Enabled = False
          edTempoImpiegato.Enabled = False
          ckModicaMat.Checked = False
          ckModicaMat.Enabled = False
          opAzione3.Enabled = False
        End If

        'OPAZIONE3: Per la stampante UV devo forzare a disabilitare questa possibilità altrimenti poi succede un casino:
        If oCleAvex.bIdro And oCleAvex.strSerie = "Z" Then
          opAzione3.Enabled = False
        End If

        ' With no action chosen, the first enabled of opAzione1, 2 and 3 is selected. Its handler
        ' is called directly with Nothing as EventArgs, so those handlers must not use e.
        ' opAzione0 is never picked here, and if none of the three is enabled nothing is selected.
        If opAzione0.Checked = False And opAzione1.Checked = False And _
        opAzione2.Checked = False And opAzione3.Checked = False Then
          If opAzione1.Enabled Then
            opAzione1.Checked = True
            opAzione1_CheckedChanged(Me, Nothing)
            opAzione1.Focus()
          ElseIf opAzione2.Enabled Then
            opAzione2.Checked = True
            opAzione2_CheckedChanged(Me, Nothing)
            opAzione2.Focus()
          ElseIf opAzione3.Enabled Then
            opAzione3.Checked = True
            opAzione3_CheckedChanged(Me, Nothing)
            opAzione3.Focus()
          End If
        End If

      End If

      Return True
    Catch EX As Exception
      Dim nRis As String = GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function


  Public Overridable Function CheckCodcopeSupp() As Boolean
    Try
      If Not edCodcopeSupp.Enabled Then
        Return True
      End If
      'CheckIdRigaConcatenato siccome non viene più chiamata la pulzera centrale (posso aver solo un barcode) non lo controllo. Se dovesse servire la check per la ricerca per commessa va implementatata a parte.
      If Not oCleAvex.CheckCodcopeSupp(edCodcopeSupp.Text, lbXx_CodcopeSupp.Text, edIdRiga.Text, True) Then
        ' A rejected support operator is reset to 0 and its label cleared. Focus is not moved.
        edCodcopeSupp.Text = "0"
        lbXx_CodcopeSupp.Text = ""
        Return False
      End If
      Return True
    Catch EX As Exception
      Dim nRis As String = GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

  Public Overridable Sub cmdBloccaRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBloccaRefresh.Click
    Dim sBlocca As String = ""
    Dim sSblocca As String = ""
    Try
      sBlocca = oApp.Tr(Me, 130070328548427253, "Blocca aggior.") 'Blocca aggior.
      sSblocca = oApp.Tr(Me, 130070331918994019, "Sblocca aggior.") 'Sblocca aggior.
      ' The state is read from the caption, so the caption must equal one of the two translated
      ' texts. Any other caption takes the Else branch and turns automatic refresh on.
      If cmdBloccaRefresh.Text = sBlocca Then
        cmdBloccaRefresh.Text = sSblocca
        tmTimer.Enabled = False
      Else
        cmdBloccaRefresh.Text = sBlocca
        tmTimer.Enabled = True
      End If

    Catch Err As Exception
      Dim nRis As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdSospese_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSospese.Click
    Try
      If oCleAvex.bVisualizzaSospensioni Then
        oCleAvex.bVisualizzaSospensioni = False
      Else
        oCleAvex.bVisualizzaSospensioni = True
      End If

      ' The caption is updated before Apri reloads the list with the new setting.
      ApplicaSospensioni()
      Apri()

    Catch Err As Exception
      Dim nRis As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Function ApplicaSospensioni() As Boolean
    Try
      ' The caption names what the next click will do, so it offers hiding while suspended jobs
      ' are shown.
      If oCleAvex.bVisualizzaSospensioni Then
        cmdSospese.Text = oApp.Tr(Me, 130070326934101915, "No vis. sospese") 'Non visualizzare sospese
      Else
        cmdSospese.Text = oApp.Tr(Me, 130070327014255087, "Visual. sospese") '"Visualizza sospese"
      End If

      Return True
    Catch EX As Exception
      Dim nRis As String = GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

End Class
