' Handles the toolbar commands of an order-entry child form: deleting and restoring the focused
' body row, four print paths, closing, reordering rows and opening related setup windows. The grid
' grvRighe is bound through dcGsorRighe to the CORPO table of dsGsor. The object oCleGsor holds
' the document state (bNew, dttEC, dttET, nOrdrig) and performs the save, restore, query and
' print-flag work. The print handlers share one sequence: refuse a new document when saving is
' disabled, save through Salva when allowed, print or hand a query to a child window through a
' CLE__CLDP object, then read back its flags. Most handlers pass any exception to
' CLN__STD.GestError instead of letting it propagate.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLA__MAGA
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors


Partial Public Class FRMORGSOR_F
  Inherits FRM__CHIL

#Region " Dichiarazioni "
#End Region

#Region " DichiarazioniEtichette "
#End Region

  ''' <summary>
  ''' Deletes the focused body row. It checks grid focus, asks oCleGsor whether the row may go,
  ''' removes it from the grid, then saves with the delete flag so the business object persists the
  ''' removal. Afterwards it adjusts header controls when the body is empty and refocuses the grid.
  ''' </summary>
  Public Overridable Sub tlbRecordCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordCancella.ItemClick
    'Procedura di cancellazione dati
    'in input può ricevere un datarow 
    'nel caso contenga gia il datarow da cancellare

    Dim drDeleteRowSenzaPadre As DataRow = Nothing

    ' The position is read before the grid delete because the binding position can move once the
    ' row is gone, while RecordSalva needs the index of the deleted row.
    Dim nIndex As Integer = 0

    Try

      ' The flag stays set for the whole delete; the Finally block clears it on every exit path,
      ' including the early Exit Sub returns.
      Me.bInDeleteRow = True

      If grvRighe.Focused = False Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129048478756291475, "Posizionarsi prima nella griglia e selezionare la riga da cancellare"))
        Exit Sub
      End If

      Me.Cursor = Cursors.WaitCursor

      ' A False from the pre-delete check ends the handler with no further message from this code.
      If oCleGsor.CorpoTestPreCancella(dcGsorRighe.Position) = False Then
        Exit Sub
      End If

      nIndex = dcGsorRighe.Position

      'Cancella effettivamente il record
      If grvRighe.NTSDeleteRigaCorrente(dcGsorRighe, True, drDeleteRowSenzaPadre) = False Then
        Exit Sub
      End If

      ' True marks this save as part of a delete, and the row object handed to the grid delete is
      ' passed on with the saved index.
      oCleGsor.RecordSalva(nIndex, True, drDeleteRowSenzaPadre)

      ' Once the last body row is gone, edEt_valuta is disabled unless scorporo is checked, or
      ' bModPM is set and the header type is "H" (the empty Then branch). Example: zero rows,
      ' scorporo unchecked, bModPM False gives a disabled currency field. A currency text of "0"
      ' also disables the scorporo checkbox.
      If oCleGsor.dttEC.Rows.Count = 0 Then
        If Not ckEt_scorpo.Checked Then
          ' And evaluates both sides, so dttET must hold at least one row even when bModPM is
          ' False.
          If oCleGsor.bModPM And oCleGsor.dttET.Rows(0)("et_tipork").ToString = "H" Then
          Else
            GctlSetVisEnab(edEt_valuta, False)
          End If
        End If
        If edEt_valuta.Text = "0" Then
          GctlSetVisEnab(ckEt_scorpo, False)
        End If
      End If

      ' Calling the focus-changed handler with Nothing refreshes the row-dependent state after the
      ' delete.
      grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)

      'Si muove nella griglia sulla prima colonna disponibile
      grvRighe.LeftCoord = 0

      ' Focus lands on ec_matric when that column is shown, otherwise on ec_codart.
      If ec_matric.Visible Then
        grvRighe.FocusedColumn = ec_matric
      Else
        grvRighe.FocusedColumn = ec_codart
      End If

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      Me.bInDeleteRow = False
      Me.Cursor = Cursors.Default
    End Try

  End Sub

  ''' <summary>
  ''' Restores the focused row. NTSRipristinaRigaCorrenteBefore receives True when raised by the
  ''' toolbar and False when called from code with Nothing. The grid's after-step runs only when
  ''' RecordRipristina succeeds for the current position and filter.
  ''' </summary>
  Public Overridable Sub tlbRecordRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordRipristina.ItemClick
    'Procedura di ripristino dati

    Try

      If grvRighe.Focused = False Then
        oApp.MsgBoxErr(oApp.Tr(Me, 127791222115937500, "Posizionarsi prima nella griglia e selezionare la riga da ripristinare"))
        Exit Sub
      End If

      If grvRighe.NTSRipristinaRigaCorrenteBefore(dcGsorRighe, IIf(e Is Nothing, False, True)) = False Then
        Exit Sub
      End If

      If oCleGsor.RecordRipristina(dcGsorRighe.Position, dcGsorRighe.Filter) Then
        grvRighe.NTSRipristinaRigaCorrenteAfter()
      End If

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Prints with mode 1, the same code given to Salva and Stampa. The video path uses 0, and the
  ''' Word, PDF and exit paths save with -1.
  ''' </summary>
  Public Overridable Sub tlbStampa_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
    'Stampa con anteprima se richiesto

    Dim bNew As Boolean = False

    Try

      'Controllo se tento di stampare un nuovo documento non possedendo il privilegio di salvataggio
      If tlbSalva.Enabled = False And oCleGsor.bNew Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776135727040000, "Impossibile stampare un nuovo ordine non possedendo i privilegi di salvataggio."))
        Exit Sub
      End If

      ' bNew is captured before Salva, which can change the document state. The captured value
      ' decides whether a fresh document is started afterwards.
      bNew = oCleGsor.bNew

      If tlbSalva.Enabled Then
        If Salva(1, False) = False Then
          Exit Sub
        End If
      End If

      Stampa(1)

      ' Unless the document is set to reopen after saving, the interface is reset once printing is
      ' done.
      If CheckRiapriDocSuSalva() = False Then
        RipristinaInterfaccia()
      End If

      ' With save-and-new checked, a document that was new before printing is followed by a blank
      ' one through the tlbNuovo handler.
      If bNew And tlbSalvanuovo.Checked = True Then
        tlbNuovo_ItemClick(tlbNuovo, Nothing)
      End If

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Same sequence as tlbStampa but with mode 0 for Salva and Stampa.
  ''' </summary>
  Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick

    Dim bNew As Boolean = False

    Try

      'Controllo se tento di stampare un nuovo documento non possedendo il privilegio di salvataggio
      If tlbSalva.Enabled = False And oCleGsor.bNew Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776135739052000, "Impossibile stampare un nuovo ordine non possedendo i privilegi di salvataggio."))
        Exit Sub
      End If

      bNew = oCleGsor.bNew

      If tlbSalva.Enabled Then
        If Salva(0, False) = False Then
          Exit Sub
        End If
      End If

      Stampa(0)

      If CheckRiapriDocSuSalva() = False Then
        RipristinaInterfaccia()
      End If

      If bNew And tlbSalvanuovo.Checked = True Then
        tlbNuovo_ItemClick(tlbNuovo, Nothing)
      End If

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Exports to Word. After saving, oCleGsor supplies the query, and an empty query ends the
  ''' handler silently. The query, program code and selected document type go to FRM__STW3 through
  ''' the parameter object.
  ''' </summary>
  Public Overridable Sub tlbStampaWord_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaWord.ItemClick
    'Stampa Word

    Dim oCleCldp As CLE__CLDP = Nothing

    Dim strSqlStmpWord As String = ""
    Dim bNew As Boolean = False

    Try

      'Controllo se tento di stampare un nuovo documento non possedendo il privilegio di salvataggio
      If tlbSalva.Enabled = False And oCleGsor.bNew Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776135749972000, "Impossibile stampare un nuovo ordine non possedendo i privilegi di salvataggio."))
        Exit Sub
      End If

      bNew = oCleGsor.bNew

      If tlbSalva.Enabled Then
        If Salva(-1, False) = False Then
          Exit Sub
        End If
      End If

      strSqlStmpWord = oCleGsor.GetQueryStampaWord()
      If strSqlStmpWord = "" Then Exit Sub

      oCleCldp = New CLE__CLDP()
      oCleCldp.Ditta = DittaCorrente
      oCleCldp.strPar1 = "BNORGSOR"
      oCleCldp.strPar2 = strSqlStmpWord
      oCleCldp.strPar3 = cbTipoDoc.SelectedValue
      oCleCldp.bPar5 = False
      ' bPar5 is reset before the call and read back afterwards; a True left by the child triggers
      ' AggiornaFlagStampato.
      oCleCldp.bPar1 = False

      oMenu.RunChild("SytaVan", "FRM__STW3", "", DittaCorrente, "", "BN__STWO", oCleCldp, "", True, True)

      If oCleCldp.bPar5 = True Then
        oCleGsor.AggiornaFlagStampato()
      End If

      If bNew And tlbSalvanuovo.Checked = True Then
        tlbNuovo_ItemClick(tlbNuovo, Nothing)
      End If

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Exports to PDF through FRMPDGENP. The query and a selection formula are each passed twice,
  ''' together with the form itself and an empty value table.
  ''' </summary>
  Public Overridable Sub tlbStampaPdf_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaPdf.ItemClick
    'Stampa in pdf

    Dim oCleCldp As CLE__CLDP = Nothing

    Dim strPar1 As String = ""
    Dim strPar2 As String = ""
    Dim strPar3 As String = ""
    Dim strPar4 As String = ""
    Dim dtValue As New DataTable
    Dim bNew As Boolean = False

    Try

      'Controllo se tento di stampare un nuovo documento non possedendo il privilegio di salvataggio
      If tlbSalva.Enabled = False And oCleGsor.bNew Then
        oApp.MsgBoxErr(oApp.Tr(Me, 127791222116250000, "Impossibile stampare un nuovo ordine non possedendo i privilegi di salvataggio."))
        Exit Sub
      End If

      bNew = oCleGsor.bNew

      If tlbSalva.Enabled Then
        If Salva(-1, False) = False Then
          Exit Sub
        End If
      End If

      strPar3 = oCleGsor.GetQueryStampaPdf()

      ' strPar4 is a copy of strPar3, so the following test only checks whether the query is
      ' empty.
      strPar4 = strPar3

      If strPar3 = "" Or strPar4 = "" Then Exit Sub

      ' The value table gets four typed columns and no rows before it is handed over through
      ' ctlPar2.
      dtValue.Columns.Add("name", GetType(String))
      dtValue.Columns.Add("num", GetType(Decimal))
      dtValue.Columns.Add("str", GetType(String))
      dtValue.Columns.Add("data", GetType(Date))
      dtValue.Columns("name").DefaultValue = Nothing
      dtValue.Columns("num").DefaultValue = Nothing
      dtValue.Columns("str").DefaultValue = Nothing
      dtValue.Columns("data").DefaultValue = Nothing
      dtValue.AcceptChanges()

      ' The formula filters by the current company, mo_stasino other than 'N' and td_magaz2
      ' differing from ko_magaz. The |anno|, |numero|, |serie| and |tipork| placeholders are left
      ' unresolved in the text passed on.
      strPar1 = "{MOVORD.codditt} = '" & DittaCorrente & "' AND " _
              & "{MOVORD.mo_stasino} <> 'N' AND " _
              & "{TESTORD.td_magaz2} <> {KEYORD.ko_magaz} AND " _
              & "{MOVORD.mo_anno} = |anno| AND " _
              & "{MOVORD.mo_numord} = |numero| AND " _
              & "{MOVORD.mo_serie} = |serie| AND " _
              & "{MOVORD.mo_tipork} = |tipork|"

      ' Both formula slots receive the same text.
      strPar2 = strPar1

      oCleCldp = New CLE__CLDP()
      oCleCldp.Ditta = DittaCorrente
      oCleCldp.strPar1 = "BSORGSOR"
      oCleCldp.strPar2 = strPar1
      oCleCldp.strPar3 = strPar2
      oCleCldp.strPar4 = strPar3
      oCleCldp.strPar5 = strPar4
      oCleCldp.strParam = "Stampa ordini"
      oCleCldp.ctlPar1 = Me
      oCleCldp.ctlPar2 = dtValue
      oCleCldp.bPar5 = False
      oCleCldp.bPar4 = False

      oMenu.RunChild("SytaVan", "FRMPDGENP", "", DittaCorrente, "", "BNPDGENP", oCleCldp, "", True, True)

      ' After the child returns, bPar5 True updates the printed flag and bPar4 True also runs
      ' Stampa(1).
      If oCleCldp.bPar5 = True Then
        oCleGsor.AggiornaFlagStampato()
      End If

      If oCleCldp.bPar4 = True Then
        Stampa(1)
      End If

      If CheckRiapriDocSuSalva() = False Then
        RipristinaInterfaccia()
      End If

      If bNew And tlbSalvanuovo.Checked = True Then
        tlbNuovo_ItemClick(tlbNuovo, Nothing)
      End If

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
    SendKeys.Send("{F1}")
  End Sub

  ''' <summary>
  ''' Closing requires either a successful Salva(-1, True) when saving is enabled, or a successful
  ''' RipristinaDocumento otherwise. Either failure keeps the window open.
  ''' </summary>
  Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
    'Chiude la finestra 

    Try
      If tlbSalva.Enabled Then
        If Salva(-1, True) = False Then
          Exit Sub
        End If
        RipristinaInterfaccia()
      Else
        If RipristinaDocumento() = False Then
          Exit Sub
        End If
      End If

      ' The state reset runs only after saving or restoring has succeeded, just before Close.
      SetStato(0, False)

      Me.Close()

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Save-and-new and reopen-after-save exclude each other. Checking this option unticks and
  ''' disables tlbRiapriDopoSalva; unchecking passes it to GctlSetVisEnab with False instead.
  ''' </summary>
  Public Overridable Sub tlbSalvanuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalvanuovo.ItemClick

    Try
      If tlbSalvanuovo.Checked = True Then
        tlbRiapriDopoSalva.Checked = False
        tlbRiapriDopoSalva.Enabled = False
      Else
        GctlSetVisEnab(tlbRiapriDopoSalva, False)
      End If

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub tlbStampaEtichetteRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaEtichetteRiga.ItemClick

    Try
      ' Row labels are opened with argument 0.
      ApriEtichette(0)

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#Region " Controlli file di testo per stampa etichette "

  ''' <summary>
  ''' Opens FRMMGTERM with only the company and program name BSORGSOR set on the parameter object.
  ''' </summary>
  Public Overridable Sub tlbImpostaFileTerm_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaFileTerm.ItemClick
    Dim oCleMmwtv As CLE__CLDP = Nothing

    Try
      oCleMmwtv = New CLE__CLDP()
      oCleMmwtv.Ditta = DittaCorrente
      oCleMmwtv.strNomProg = "BSORGSOR"

      oMenu.RunChild("SytaVan", "FRMMGTERM", "", DittaCorrente, "", "BNMGDOCU", oCleMmwtv, "", True, True)

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

#End Region

  Public Overridable Sub tlbNumerazioni_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNumerazioni.ItemClick
    'Programmi di GESTIONE da richiamare per cambiare parametri

    Try
      ' Opens the numbering window with a translated title and no parameter object.
      oMenu.RunChild("BS__NUME", "CLS__NUME", oApp.Tr(Me, 128521252906680000, "Numerazioni"), DittaCorrente, "", "", Nothing, "", True, True)

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub tlbTabBolli_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbTabBolli.ItemClick
    Try
      ' Opens the stamp table in the same way as the numbering window.
      oMenu.RunChild("BSVEBOTR", "CLSVEBOTR", oApp.Tr(Me, 128521252892016000, "Tabella bolli"), DittaCorrente, "", "", Nothing, "", True, True)

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Rebuilds CORPO in a chosen order, and only while tsGsor is visible. Pending edits are
  ''' validated and the current row saved first, so the copied table holds them; a failed save
  ''' cancels the reorder.
  ''' </summary>
  Public Overridable Sub tlbRiordinarighe_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRiordinarighe.ItemClick

    Dim dtTemp As New DataTable
    Dim strOrderBy As String = ""

    Try

      If tsGsor.Visible = False Then
        Exit Sub
      End If

      ValidaLastControl()

      If oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) = False Then
        Exit Sub
      End If

      ' Grid sorting and filtering are switched off so the view shows the table's own row order.
      grvRighe.DisableColumnSortFilter()

      ' The last toggle found Down wins. With none Down the sort string stays empty and Select
      ' keeps the original order.
      If tlbOrdinaRigheRiga.Down = True Then strOrderBy = "ec_riga"
      If tlbOrdinaRigheCodiceArticolo.Down = True Then strOrderBy = "ec_codart"
      If tlbOrdinaRigheDescrizione.Down = True Then strOrderBy = "ec_descr"

      dtTemp = dsGsor.Tables("CORPO").Copy()
      dsGsor.Tables("CORPO").Clear()

      Dim dr As DataRow
      Dim iCont As Integer
      Dim drArray() As DataRow

      ' Example: ec_codart values B, A, C with the article-code toggle Down are imported back as
      ' A, B, C.
      drArray = dtTemp.Select("", strOrderBy)

      For iCont = 0 To drArray.Length - 1
        dr = drArray(iCont)
        dsGsor.Tables("CORPO").ImportRow(dr)
      Next
      ' AcceptChanges leaves every reimported row Unchanged.
      dsGsor.Tables("CORPO").AcceptChanges()

      grvRighe.NTSMoveFirstRowColunn()

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      ' The temporary copy is emptied on every exit path.
      dtTemp.Clear()
    End Try

  End Sub

  ''' <summary>
  ''' Passes the form to ReportImposta to choose the report's default printer.
  ''' </summary>
  Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
    'imposta la stampante di default per un report
    oMenu.ReportImposta(Me)
  End Sub

  ''' <summary>
  ''' The three ordering toggles act as one group. Each sets nOrdrig to 0, 1 or 2 and releases the
  ''' other two, whose Down states tlbRiordinarighe reads.
  ''' </summary>
  Public Overridable Sub tlbOrdinaRigheRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinaRigheRiga.ItemClick

    oCleGsor.nOrdrig = 0
    tlbOrdinaRigheCodiceArticolo.Down = False
    tlbOrdinaRigheDescrizione.Down = False

  End Sub

  Public Overridable Sub tlbOrdinaRigheCodiceArticolo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinaRigheCodiceArticolo.ItemClick

    oCleGsor.nOrdrig = 1
    tlbOrdinaRigheRiga.Down = False
    tlbOrdinaRigheDescrizione.Down = False

  End Sub

  Public Overridable Sub tlbOrdinaRigheDescrizione_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinaRigheDescrizione.ItemClick

    oCleGsor.nOrdrig = 2
    tlbOrdinaRigheCodiceArticolo.Down = False
    tlbOrdinaRigheRiga.Down = False

  End Sub

End Class
