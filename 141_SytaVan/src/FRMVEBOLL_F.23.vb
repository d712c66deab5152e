' Handles the toolbar commands of the document entry form: deleting and restoring body rows,
' picking orders, printing to paper, screen or PDF, e-mail, exit and cash register setup. Every
' handler works on the shared business object oCleBoll, whose dttET holds the header row, on the
' dataset dsBoll with its TESTA and CORPO tables, and on the body grid grvRighe bound through
' dcBollRighe. All three print handlers follow the same order: they refuse a new document when
' saving is not allowed, save first when it is, print, then either reopen the document or reset
' the interface. Last, they create the production load when bCreaCarProd is set, or start a new
' document when "save and new" is checked.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__CLDC
Imports SytaVan.CLE__APP
Imports SytaVan.FRM__CHIL
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Data.Odbc
Imports DevExpress.Utils


Partial Public Class FRMVEBOLL_F

  Inherits FRM__CHIL

#Region "Toolbar"

  Public Overridable Sub tlbRecordCancella_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbRecordCancella.ItemClick
    Dim MyError As Exception, strError As String = ""
    Dim drRiga As DataRow = Nothing
    Dim lastindex As Integer = 0

    Try
      ' The flag is raised before any check so that Finally clears it on every exit, including the
      ' early Exit Sub paths.
      bInDeleteRow = True
      If Not grvRighe.Focused Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129055183334459246, "Posizionarsi prima nella griglia e selezionare la riga da cancellare"))
        Exit Sub
      End If
      Cursor = Cursors.WaitCursor

      ' The business object may veto deleting the row at the current binding position, for example
      ' by rule on the row contents.
      If Not oCleBoll.CorpoTestPreCancella(dcBollRighe.Position) Then Exit Sub

      ' The index is captured before the delete call so that RecordSalva receives the position the
      ' deleted row had, not whatever position the binding moves to afterwards.
      lastindex = dcBollRighe.Position

      ' drRiga is handed to the delete and then passed, with the saved index, to RecordSalva. A
      ' False result aborts without saving.
      If Not grvRighe.NTSDeleteRigaCorrente(dcBollRighe, True, drRiga) Then Exit Sub

      oCleBoll.RecordSalva(lastindex, True, drRiga)

      ' Once the body is empty the currency editor is disabled, unless prices are tax-inclusive
      ' (ckEt_scorpo) or the document is of type "T" with bModPM set. When the currency text is
      ' "0", the tax-inclusive checkbox is disabled as well.
      If dsBoll.Tables("CORPO").Rows.Count = 0 Then
        If Not ckEt_scorpo.Checked Then
          If Not (oCleBoll.bModPM And oCleBoll.dttET.Rows(0)("et_tipork").ToString = "T") Then
            GctlSetVisEnab(edEt_valuta, False)
          End If
        End If
        If edEt_valuta.Text = "0" Then
          GctlSetVisEnab(ckEt_scorpo, False)
        End If
      End If

      ' The focused-row handler is called by hand so that row-dependent panels refresh after the
      ' delete. The grid then scrolls fully left and puts focus back on the first entry column.
      grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)
      grvRighe.LeftCoord = 0
      If ec_matric.Visible Then
        grvRighe.FocusedColumn = ec_matric
      Else
        grvRighe.FocusedColumn = ec_codart
      End If

    Catch MyError
      strError = GestError(MyError, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      bInDeleteRow = False
      Cursor = Cursors.Default
    End Try

  End Sub

  Public Overridable Sub tlbRecordRipristina_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbRecordRipristina.ItemClick
    Dim MyError As Exception, strError As String = ""

    Try
      If Not grvRighe.Focused Then
        oApp.MsgBoxErr(oApp.Tr(Me, 127791222115937500, "Posizionarsi prima nella griglia e selezionare la riga da ripristinare"))
        Exit Sub
      End If
      ' Restore runs in two phases: the grid check comes first, then the business restore by
      ' position and current filter. The grid's After step runs only when the business restore
      ' succeeds.
      If Not grvRighe.NTSRipristinaRigaCorrenteBefore(dcBollRighe, True) Then Exit Sub

      If oCleBoll.RecordRipristina(dcBollRighe.Position, dcBollRighe.Filter) Then
        grvRighe.NTSRipristinaRigaCorrenteAfter()
      End If

    Catch MyError
      strError = GestError(MyError, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub tlbSelOrdini_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbSelOrdini.ItemClick
    Dim MyError As Exception, strError As String = ""

    Try

      ' The same flow as the "R" variant below. Only the argument passed to SelezionaOrdini
      ' differs.
      SelezionaOrdini("T")


      ' Availability is refreshed for the focused row's article when it has a code. Otherwise,
      ' with at least two rows, the row at index RowCount - 2 is used: with 5 rows that is index
      ' 3, the one before the last.
      If NTSCStr(grvRighe.GetFocusedRowCellValue(Me.ec_codart)) <> "" Then
        Me.LeggiDisponibilitaArticolo(grvRighe.GetFocusedRowCellValue(Me.ec_codart).ToString, NTSCInt(Me.grvRighe.GetFocusedRowCellValue(Me.ec_magaz).ToString),
                                                                NTSCInt(Me.grvRighe.GetFocusedRowCellValue(Me.ec_fase).ToString), NTSCInt(Me.grvRighe.GetFocusedRowCellValue(Me.ec_commeca).ToString), "?")

      ElseIf grvRighe.RowCount >= 2 Then
        Me.LeggiDisponibilitaArticolo(NTSCStr(grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_codart)), NTSCInt(Me.grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_magaz)), NTSCInt(Me.grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_fase)), NTSCInt(Me.grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_commeca)), "?")

      End If


      grvRighe.NTSNuovo("")
      ' Unlike the delete handler, the serial-number column gets focus only when barcode decoding
      ' is not disabled.
      If ec_matric.Visible And (Not oCleBoll.bDisabilitaDecodificaBarcode) Then
        grvRighe.FocusedColumn = ec_matric
      Else
        grvRighe.FocusedColumn = ec_codart
      End If

    Catch MyError
      strError = GestError(MyError, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub tlbSelRigheOrdini_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbSelRigheOrdini.ItemClick
    Dim MyError As Exception, strError As String = ""

    Try

      SelezionaOrdini("R")

      If NTSCStr(grvRighe.GetFocusedRowCellValue(Me.ec_codart)) <> "" Then
        Me.LeggiDisponibilitaArticolo(grvRighe.GetFocusedRowCellValue(Me.ec_codart).ToString, NTSCInt(Me.grvRighe.GetFocusedRowCellValue(Me.ec_magaz).ToString),
                               NTSCInt(Me.grvRighe.GetFocusedRowCellValue(Me.ec_fase).ToString), NTSCInt(Me.grvRighe.GetFocusedRowCellValue(Me.ec_commeca).ToString), "?")

      ElseIf grvRighe.RowCount >= 2 Then
        Me.LeggiDisponibilitaArticolo(NTSCStr(grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_codart)), NTSCInt(Me.grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_magaz)), NTSCInt(Me.grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_fase)), NTSCInt(Me.grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_commeca)), "?")

      End If

      grvRighe.NTSNuovo("")
      If ec_matric.Visible And (Not oCleBoll.bDisabilitaDecodificaBarcode) Then
        grvRighe.FocusedColumn = ec_matric
      Else
        grvRighe.FocusedColumn = ec_codart
      End If


    Catch MyError
      strError = GestError(MyError, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub


  Public Overridable Sub tlbStampa_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbStampa.ItemClick
    Dim bIsnew As Boolean = False
    Dim MyError As Exception, strError As String = ""
    Try
      ' A new document cannot be printed without save rights, because printing needs it stored
      ' first.
      If tlbSalva.Enabled = False And oCleBoll.bNew Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776115307634000, "Impossibile stampare un nuovo documento non possedendo i privilegi di salvataggio."))
        Exit Sub
      End If
      ' A snapshot is taken before Salva so that the final "save and new" choice depends on
      ' whether the document was new when printing began.
      bIsnew = oCleBoll.bNew
      If tlbSalva.Enabled Then
        ' The empty Then branch prints a new type "F" document that IsRFsalvabile rejects without
        ' saving it. In every other case a failed save cancels the print.
        If oCleBoll.dttET.Rows(0)("et_tipork").ToString = "F" And oCleBoll.bNew And Not oCleBoll.IsRFsalvabile Then
        Else
          If Not Salva(-1, False) Then Exit Sub
        End If
      End If

      Stampa(1)

      ' When the document is not to be reopened after saving, the form returns to its idle state.
      If Not CheckRiapriDocSuSalva() Then
        RipristinaInterfaccia()
      End If


      ' Creating the production load takes precedence over "save and new". The two never both run.
      If bCreaCarProd Then
        CreaCaricoProduzione()
      ElseIf bIsnew And tlbSalvanuovo.Checked Then
        tlbNuovo_ItemClick(tlbNuovo, Nothing)
      End If


    Catch MyError
      strError = GestError(MyError, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbStampaVideo_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
    Dim bIsnew As Boolean = False
    Dim MyError As Exception, strError As String = ""
    Try
      If tlbSalva.Enabled = False And oCleBoll.bNew Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776115324170000, "Impossibile stampare un nuovo documento non possedendo i privilegi di salvataggio."))
        Exit Sub
      End If
      bIsnew = oCleBoll.bNew
      If tlbSalva.Enabled Then
        If oCleBoll.dttET.Rows(0)("et_tipork").ToString = "F" And oCleBoll.bNew And Not oCleBoll.IsRFsalvabile Then
        Else
          If Not Salva(-1, False) Then Exit Sub
        End If
      End If

      Stampa(0)

      If Not CheckRiapriDocSuSalva() Then
        RipristinaInterfaccia()
        ' After a screen preview, the last report window is brought to the front when its handle
        ' is positive.
        If oMenu.lFormLastReport > 0 Then
          FRM__CHIL.SetForegroundWindow(oMenu.lFormLastReport)
        End If
      End If

      If bCreaCarProd Then
        CreaCaricoProduzione()
      ElseIf bIsnew And tlbSalvanuovo.Checked Then
        tlbNuovo_ItemClick(tlbNuovo, Nothing)
      End If

    Catch MyError
      strError = GestError(MyError, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbStampaPdf_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbStampaPdf.ItemClick
    Dim bIsnew As Boolean
    Dim MyError As Exception, strError As String = ""
    Dim oPar As CLE__CLDP = Nothing
    Dim strOpzWhere As String = "", strOpzWhere2 As String = "", strOpzWhereCorpo As String = "", strOpzWhereTest As String = ""
    Dim dtSum As New DataTable
    Dim NumClipvr As String = ""
    Dim j As Integer = 0
    Try
      If tlbSalva.Enabled = False And oCleBoll.bNew Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776115344762000, "Impossibile stampare un nuovo documento non possedendo i privilegi di salvataggio."))
        Exit Sub
      End If
      bIsnew = oCleBoll.bNew

      If tlbSalva.Enabled Then
        If oCleBoll.dttET.Rows(0)("et_tipork").ToString = "F" And oCleBoll.bNew And Not oCleBoll.IsRFsalvabile Then
        Else
          If Not Salva(-1, False) Then Exit Sub
        End If
      End If

      ' Header and body use the same filter from GetQueryStampaPdf. An empty filter stops here,
      ' after the save has already happened.
      strOpzWhereTest = oCleBoll.GetQueryStampaPdf
      strOpzWhereCorpo = strOpzWhereTest
      If strOpzWhereTest = "" Or strOpzWhereCorpo = "" Then
        Exit Sub
      End If

      ' dtSum is a name/value table with one typed value column per kind. Each row passes one
      ' extra named value to the PDF form, leaving the unused columns empty.
      dtSum.Columns.Add("name", GetType(String))
      dtSum.Columns.Add("num", GetType(Decimal))
      dtSum.Columns.Add("str", GetType(String))
      dtSum.Columns.Add("data", GetType(DateTime))

      dtSum.Columns("name").DefaultValue = Nothing
      dtSum.Columns("num").DefaultValue = Nothing
      dtSum.Columns("str").DefaultValue = Nothing
      dtSum.Columns("data").DefaultValue = Nothing

      dtSum.AcceptChanges()

      If dsBoll.Tables("TESTA").Rows(0)("et_tipork").ToString = "B" Then
        dtSum.Rows.Add("PREZZOINBOLLA", Nothing, strLastPrezzoInbolla, Nothing)
      End If

      If dsBoll.Tables("TESTA").Rows(0)("et_tipork").ToString = "A" Then

        NumClipvr = ""
        If dsBoll.Tables("TESTA").Rows(0)("et_tipork").ToString = "A" Then
          If oCleBoll.bGestPVR Then
            ' The PVR customer number is left-padded to 6 digits: "1234" runs the loop twice and
            ' becomes "001234". A value of 6 or more characters is left unchanged.
            NumClipvr = oMenu.GetSettingBusDitt(DittaCorrente, "OPZIONI", ".", ".", "NsNumCliPVR", "", " ", "")
            For j = 1 To 6 - Len(NumClipvr)
              NumClipvr = "0" & NumClipvr
            Next

            ' The two-digit prefix depends on whether et_valuta is 0 and on whether the current
            ' currency is EUR. For example, valuta 0 under EUR gives "03001234", and then a check
            ' character from calcolaPVRCheck is appended.
            If NTSCInt(dsBoll.Tables("TESTA").Rows(0)("et_valuta")) = 0 Then NumClipvr = IIf(oApp.ValutaCorrente = "EUR", "03", "01").ToString & NumClipvr Else NumClipvr = IIf(oApp.ValutaCorrente = "EUR", "01", "03").ToString & NumClipvr
            NumClipvr &= calcolaPVRCheck(NumClipvr)
          End If
        End If

        ' When PVR handling is off, the row is still added, with an empty number.
        dtSum.Rows.Add("NUMCLIPVR", Nothing, NumClipvr, Nothing)

      End If

      ' The selection formula uses {TABLE.field} syntax and leaves |anno|, |numero|, |serie| and
      ' |tipork| as placeholders for the receiving form. Single quotes in the company code are
      ' doubled.
      strOpzWhere2 = "{MOVMAG.codditt} = '" & Replace(DittaCorrente, "'", "''") & "' AND {MOVMAG.mm_stasino} <> 'N' AND " &
                    "{MOVMAG.mm_anno} = |anno| AND {MOVMAG.mm_numdoc} = |numero| AND " &
                    "{MOVMAG.mm_serie} = |serie| AND {MOVMAG.mm_tipork} = |tipork|"

      If oCleBoll.bUsaKeyMag Then strOpzWhere2 = strOpzWhere2 & " AND {KEYMAG.km_magaz} = {MOVMAG.mm_magaz}"

      If oCleBoll.dttET.Rows(0)("et_tipork").ToString = "B" Then strOpzWhere2 = strOpzWhere2 & " AND {MOVMAG.mm_stasino}<>'D'"
      strOpzWhere = strOpzWhere2

      ' oPar carries the filters, the calling form and dtSum. bPar4 is cleared beforehand and read
      ' after RunChild returns: when set, a paper print follows.
      oPar = New CLE__CLDP
      oPar.Ditta = DittaCorrente
      oPar.strPar1 = "BSVEBOLL"
      oPar.strPar2 = strOpzWhere
      oPar.strPar3 = strOpzWhere2
      oPar.strPar4 = strOpzWhereTest
      oPar.strPar5 = strOpzWhereCorpo
      oPar.strParam = "Stampa documenti"
      oPar.ctlPar1 = Me
      oPar.ctlPar2 = dtSum
      oPar.bPar5 = False
      oPar.bPar4 = False

      oMenu.RunChild("SytaVan", "FRMPDGENP", "", DittaCorrente, "", "BNPDGENP", oPar, "", True, True)
      If oPar.bPar4 Then
        Stampa(1)
      End If


      If Not CheckRiapriDocSuSalva() Then
        RipristinaInterfaccia()
      End If


      If bCreaCarProd Then
        CreaCaricoProduzione()
      ElseIf bIsnew And tlbSalvanuovo.Checked Then
        tlbNuovo_ItemClick(tlbNuovo, Nothing)
      End If


    Catch MyError
      strError = GestError(MyError, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub


  Public Overridable Sub tlbGuida_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbGuida.ItemClick
    ' Help opens by sending an F1 keystroke, so the form's normal F1 handling shows it.
    SendKeys.Send("{F1}")
  End Sub

  Public Overridable Sub tlbEsci_ItemClick(sender As System.Object, e As ItemClickEventArgs) Handles tlbEsci.ItemClick
    Dim MyError As Exception, strError As String = ""
    Try
      ' With save rights, exit saves through Salva with True as its second argument. Otherwise the
      ' document is restored. Either failure cancels closing.
      If tlbSalva.Enabled Then
        If Not Salva(-1, True) Then Exit Sub
        RipristinaInterfaccia()
      Else
        If Not RipristinaDocumento() Then Exit Sub
      End If

      'in uscita dall'inserimento dell'etichetta creavo il Carico produzione
      If bCreaCarProd Then
        CreaCaricoProduzione()
      End If

      ' SetStato(0, False) runs only after a successful save or restore and before the form
      ' closes.
      SetStato(0, False)
      Me.Close()

    Catch MyError
      strError = GestError(MyError, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub tlbEmail_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbEmail.ItemClick
    Dim oPar As New CLE__CLDP
    Dim MyError As Exception, strError As String = ""

    Try

      ' The e-mail console receives the document key from the header row: type, series, year and
      ' number.
      oPar.strPar2 = NTSCStr(dsBoll.Tables("TESTA").Rows(0)("et_tipork"))
      oPar.strPar3 = NTSCStr(dsBoll.Tables("TESTA").Rows(0)("et_serie"))
      oPar.dPar1 = NTSCInt(dsBoll.Tables("TESTA").Rows(0)("et_anno"))
      oPar.dPar2 = NTSCInt(dsBoll.Tables("TESTA").Rows(0)("et_numdoc"))
      oMenu.RunChild("SYTAVAN", "FRMEMCMAI", oApp.Tr(Me, 129048215400020161, "Console e-mail"), DittaCorrente, "", "BNEMCMAI", oPar, "", False, False)

    Catch MyError
      strError = GestError(MyError, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try


  End Sub

  Public Overridable Sub tlbSalvanuovo_ItemClick(sender As System.Object, e As ItemClickEventArgs) Handles tlbSalvanuovo.ItemClick
    Try
      ' "Save and new" and "reopen after save" exclude each other. Checking the first clears and
      ' disables the second. Unchecking it passes the second to GctlSetVisEnab rather than
      ' enabling it directly.
      If Me.tlbSalvanuovo.Checked Then
        tlbRiapriDopoSalva.Checked = False
        tlbRiapriDopoSalva.Enabled = False
      Else
        GctlSetVisEnab(Me.tlbRiapriDopoSalva, False)
      End If
    Catch MyError As Exception
      Dim strError As String = GestError(MyError, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbConfRegCassa_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbConfRegCassa.ItemClick

    Dim FrmRecaConfig As FRMVERECA = Nothing
    Dim MyError As Exception, strError As String = ""

    Try
      ' The modal setup form works on this form's oCleBoll. Its bRecaAnnullato flag chooses which
      ' message appears.
      FrmRecaConfig = Me.NTSNewFormModal("FRMVERECA")
      FrmRecaConfig.Init(oMenu, Nothing, DittaCorrente, Nothing)
      FrmRecaConfig.oCleBoll = oCleBoll
      FrmRecaConfig.ShowDialog()

      If Not FrmRecaConfig.bRecaAnnullato Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 130196653221320394, "Configurazione Registratore di Cassa effettuata."))
      Else
        If FrmRecaConfig.bRecaAnnullato Then
          oApp.MsgBoxInfo(oApp.Tr(Me, 130196653374871212, "Configurazione Registratore di Cassa annullata."))
        End If

      End If
      FrmRecaConfig.Dispose()
      FrmRecaConfig = Nothing

    Catch MyError
      strError = GestError(MyError, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      ' Because the variable is set to Nothing after the normal Dispose, this second Dispose only
      ' runs when an exception skipped the first one.
      If Not FrmRecaConfig Is Nothing Then
        FrmRecaConfig.Dispose()
      End If
      FrmRecaConfig = Nothing
    End Try
  End Sub


#End Region

End Class
