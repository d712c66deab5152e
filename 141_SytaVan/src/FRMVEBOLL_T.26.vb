' Toolbar handlers for the delivery-note form. They drive save, PDF print, e-mail, exit, row
' reordering and the opening of related setup windows. Most handlers hand the work to child
' windows through oMenu.RunChild and pass data in a CLE__CLDP parameter object, whose fields the
' child can read and write back. The header row of dsBoll "TESTA" and the document object oCleBoll
' are the shared state they read. Each handler reports exceptions through GestError, not to its
' caller.
Imports System.Data.SqlClient

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__MENU
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLDP
Imports DevExpress.XtraEditors

Partial Public Class FRMVEBOLL_T
	Inherits SytaVan.FRM__CHIL

  ''' <summary>
  ''' Saves the document if saving is allowed, builds the record filter and extra report parameters,
  ''' and opens the PDF generation window. It then restores the form, and may create a production
  ''' load or start a new document.
  ''' </summary>
  Public Overridable Sub tlbStampaPdf_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaPdf.ItemClick
    Dim bNew As Boolean
    Dim dtParFin As New DataTable
    Dim oCleClp As CLE__CLDP = Nothing
    Dim strWhere As String
    Dim strQueryStampa As String = ""
    Dim strQueryStampaImmagini As String = ""
    Dim strQueryInvio As String = ""
    Dim strQueryInvioImmagini As String = ""
    Dim strNumCliPVR As String = ""
    Dim indVal As Integer = 0

    Try

      ' A new document cannot be printed without save rights, because it does not exist in the
      ' database yet.
      If (Not tlbSalva.Enabled And CType(Me.oCleBoll, CLEMGDOCU).bNew) Then
        Me.oApp.MsgBoxErr(Me.oApp.Tr(Me, 128776115344762000, "Impossibile stampare un nuovo documento non possedendo i privilegi di salvataggio."))
        Exit Sub
      End If
      ' Captured before saving so that the later "save and new" check uses the state the document
      ' had before Salva ran.
      bNew = CType(Me.oCleBoll, CLEMGDOCU).bNew
      If tlbSalva.Enabled Then
        ' For type "F", a new document that IsRFsalvabile rejects is not saved here and printing
        ' goes on; any other case must save successfully or the print stops.
        If (Me.oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "F" And CType(Me.oCleBoll, CLEMGDOCU).bNew And Not Me.oCleBoll.IsRFsalvabile) Then
        Else
          If Not Salva(-1, False) Then
            Exit Sub
          End If
        End If
      End If

      strQueryInvio = Me.oCleBoll.GetQueryStampaPdf()
      strQueryInvioImmagini = strQueryInvio

      If strQueryInvio = "" Or strQueryInvioImmagini = "" Then
        Exit Sub
      End If

      ' Name/value table of extra report parameters; each row fills only the column that matches
      ' its value type and leaves the others Nothing.
      dtParFin.Columns.Add("name", GetType(String))
      dtParFin.Columns.Add("num", GetType(Decimal))
      dtParFin.Columns.Add("str", GetType(String))
      dtParFin.Columns.Add("data", GetType(DateTime))
      dtParFin.Columns.Item("name").DefaultValue = Nothing
      dtParFin.Columns.Item("num").DefaultValue = Nothing
      dtParFin.Columns.Item("str").DefaultValue = Nothing
      dtParFin.Columns.Item("data").DefaultValue = Nothing
      dtParFin.AcceptChanges()

      If Me.dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "B" Then
        dtParFin.Rows.Add(New Object() {"PREZZOINBOLLA", Nothing, Me.strLastPrezzoInbolla, Nothing})
      End If

      ' For type "A", NUMCLIPVR is always added, even when empty because PVR handling is off.
      If Me.dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "A" Then
        strNumCliPVR = ""
        If Me.dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "A" Then
          If CType(Me.oCleBoll, CLEMGDOCU).bGestPVR Then
            strNumCliPVR = Me.oMenu.GetSettingBusDitt(Me.DittaCorrente, "OPZIONI", ".", ".", "NsNumCliPVR", "", " ", "")

            ' Left-pads with zeros to six characters, e.g. "12345" becomes "012345"; a value
            ' already six or more long is left as it is.
            For indVal = 1 To 6 - Len(strNumCliPVR)
              strNumCliPVR = "0" & strNumCliPVR
            Next

            ' The two-digit prefix depends on whether the document has its own currency and on the
            ' current currency. With et_valuta 0 and EUR current, "012345" becomes "03012345"; a
            ' non-zero et_valuta swaps the two codes.
            If NTSCInt(dsBoll.Tables("TESTA").Rows(0)("et_valuta")) = 0 Then
              strNumCliPVR = IIf(Me.oApp.ValutaCorrente = "EUR", "03", "01").ToString & strNumCliPVR
            Else
              strNumCliPVR = IIf(Me.oApp.ValutaCorrente = "EUR", "01", "03").ToString & strNumCliPVR
            End If

            strNumCliPVR &= calcolaPVRCheck(strNumCliPVR)

          End If

        End If
        dtParFin.Rows.Add(New Object() {"NUMCLIPVR", Nothing, strNumCliPVR, Nothing})
      End If

      ' Filter for the print engine. The |anno|, |numero|, |serie| and |tipork| tokens are not
      ' filled in here and stay in the string passed on.
      strWhere = "{MOVMAG.codditt} = '" & DittaCorrente & "' AND {MOVMAG.mm_stasino} <> 'N' AND {MOVMAG.mm_anno} = |anno| AND {MOVMAG.mm_numdoc} = |numero|" & " AND {MOVMAG.mm_serie} = |serie| AND {MOVMAG.mm_tipork} = |tipork|"
      If CType(Me.oCleBoll, CLEMGDOCU).bUsaKeyMag Then
        strWhere = strWhere & " AND {KEYMAG.km_magaz} = {MOVMAG.mm_magaz}"
      End If

      ' For type "B", rows marked 'D' in mm_stasino are also left out of the print.
      If Me.oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "B" Then
        strWhere = strWhere & " AND {MOVMAG.mm_stasino}<>'D'"
      End If


      strQueryStampa = strWhere

      oCleClp = New CLE__CLDP()

      oCleClp.Ditta = DittaCorrente
      oCleClp.strPar1 = "BSVEBOLL"
      oCleClp.strPar2 = strWhere
      oCleClp.strPar3 = strQueryStampa
      oCleClp.strPar4 = strQueryInvio
      oCleClp.strPar5 = strQueryInvioImmagini
      oCleClp.strParam = "Stampa documenti"
      oCleClp.ctlPar1 = Me
      oCleClp.ctlPar2 = dtParFin
      ' bPar4 is reset before the window opens and read after it returns, so only the child can
      ' turn it on to ask for a direct Stampa(1).
      oCleClp.bPar5 = False
      oCleClp.bPar4 = False
      Me.oMenu.RunChild("SytaVan", "FRMPDGENP", "", DittaCorrente, "", "BNPDGENP", oCleClp, "", True, True)


      If oCleClp.bPar4 Then
        Stampa(1)
      End If

      ' When the document is not reopened after saving, the interface goes back to its idle state.
      If Not CheckRiapriDocSuSalva() Then
        RipristinaInterfaccia()
      End If

      ' Creating the production load takes priority over starting a new document after the print.
      If bCreaCarProd Then
        CreaCaricoProduzione()
      Else
        If bNew And tlbSalvanuovo.Checked Then
          tlbNuovo_ItemClick(tlbNuovo, Nothing)
        End If
      End If

    Catch ex As Exception
      GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub tlbGuida_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
    ' Sends F1 so the form's normal help handling runs for the focused control.
    SendKeys.Send("{F1}")
  End Sub

  ''' <summary>
  ''' Closes the form only after a successful save, or after the stored record has been reloaded
  ''' when saving is not enabled; either failure keeps the form open.
  ''' </summary>
  Public Overridable Sub tlbEsci_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick

    Try
      If tlbSalva.Enabled Then
        ' Unlike the print path, the second argument is True here.
        If Not Salva(-1, True) Then
          Exit Sub
        End If
        RipristinaInterfaccia()
      Else
        'se sono in modifica di una scheda precedentemente inserita devo ricaricare il record dal db
        If Not RipristinaDocumento() Then
          Exit Sub
        End If
      End If

      If bCreaCarProd Then
        CreaCaricoProduzione()
      End If

      ' The state is reset before Close so the form is not left in edit mode.
      Me.SetStato(0, False)
      Me.Close()
    Catch ex As Exception
      GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbEmail_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEmail.ItemClick
    Dim oCleClp As CLE__CLDP = New CLE__CLDP

    Try
      ' The e-mail console gets the document key (type, series, year, number) through the
      ' parameter object.
      oCleClp.strPar2 = NTSCStr(Me.dsBoll.Tables("TESTA").Rows(0).Item("et_tipork"))
      oCleClp.strPar3 = NTSCStr(Me.dsBoll.Tables("TESTA").Rows(0).Item("et_serie"))
      oCleClp.dPar1 = NTSCInt(Me.dsBoll.Tables("TESTA").Rows(0).Item("et_anno"))
      oCleClp.dPar2 = NTSCInt(Me.dsBoll.Tables("TESTA").Rows(0).Item("et_numdoc"))

      Me.oMenu.RunChild("SYTAVAN", "FRMEMCMAI", Me.oApp.Tr(Me, 129048215400020161, "Console e-mail"), Me.DittaCorrente, "", "BNEMCMAI", oCleClp, "", False, False)

    Catch ex As Exception
      GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try
  End Sub

 ''' <summary>
 ''' Keeps "save and new" and "reopen after save" exclusive. Checking the first turns the second off
 ''' and disables it; unchecking hands the second back to GctlSetVisEnab.
 ''' </summary>
 Public Overridable Sub tlbSalvanuovo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalvanuovo.ItemClick

    Try
     If tlbSalvanuovo.Checked Then
      tlbRiapriDopoSalva.Checked = False
        tlbRiapriDopoSalva.Enabled = False
      Else
        GctlSetVisEnab(tlbRiapriDopoSalva, False)
      End If

   Catch ex As Exception
     GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
   End Try

  End Sub

  Public Overridable Sub tlbCambioDitta_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCambioDitta.ItemClick

    Try
      ' After the company data is reread, the document type handler runs again so settings that
      ' depend on the type follow the new company.
      LeggiDatiDitta()
      cbTipoDoc_SelectedIndexChanged(cbTipoDoc, Nothing)
    Catch ex As Exception
      GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub tlbRegCassa_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRegCassa.ItemClick
    Dim bNew As Boolean = False

    Try
      ' Read before FileRegcassa so "save and new" uses the state the document had before the
      ' register run.
      bNew = CType(Me.oCleBoll, CLEMGDOCU).bNew
      FileRegcassa(False)
      If bNew And tlbSalvanuovo.Checked Then
        tlbNuovo_ItemClick(tlbNuovo, Nothing)
      End If
    Catch ex As Exception
      GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub tlbStampaEtichetteRiga_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaEtichetteRiga.ItemClick
    Try
      ApriEtichette(0)
    Catch ex As Exception
      GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbImpostaFileTerm_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaFileTerm.ItemClick
    Dim oCleClp As CLE__CLDP = Nothing
    Try
      oCleClp = New CLE__CLDP()
      oCleClp.Ditta = DittaCorrente
      oCleClp.strNomProg = "BSVEBOLL"
      Me.oMenu.RunChild("SytaVan", "FRMMGTERM", "", DittaCorrente, "", "BNMGDOCU", oCleClp, "", True, True)
    Catch ex As Exception
      GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Reloads the sales/purchase customizations and the business register, and shows the
  ''' confirmation message whether or not LeggePevePeac succeeded.
  ''' </summary>
  Public Overridable Sub tlbRicaricaGreg_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicaricaGreg.ItemClick
    Try
      Me.Cursor = Cursors.WaitCursor
      If CType(Me.oCleBoll, CLEMGDOCU).LeggePevePeac Then
        oCleBoll.LeggiRegistro()
        ' strLastTiporkRegistroDoc is set to "." before the per-type register is read again for
        ' the selected document type, which happens only when the body tab is visible.
        oCleBoll.strLastTiporkRegistroDoc = "."

        If Me.tsBoll.Visible Then
          oCleBoll.LeggiRegistroDoc(Me.cbTipoDoc.SelectedValue)
        End If
      End If
      Me.oApp.MsgBoxInfo(Me.oApp.Tr(Me, 128521248721816000, "Configurazioni delle Personalizzazioni vendite\acquisti e Registro di Business ricaricate"))
    Catch ex As Exception
      GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    Finally
      Me.Cursor = Cursors.Default
    End Try
  End Sub

  Public Overridable Sub tlbPersVend_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPersVend.ItemClick
    Try
      Me.oMenu.RunChild("BSVEPEVE", "CLSVEPEVE", Me.oApp.Tr(Me, 128154847057714954, "Personalizzazione Vendite"), DittaCorrente, "", "", Nothing, "", True, True)
    Catch ex As Exception
			GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
		End Try
  End Sub

  Public Overridable Sub tlbPersAcq_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPersAcq.ItemClick
    Try
      Me.oMenu.RunChild("BSMGPEAC", "CLSMGPEAC", Me.oApp.Tr(Me, 128521251321846000, "Personalizzazione Acquisti"), DittaCorrente, "", "", Nothing, "", True, True)
    Catch ex As Exception
			GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
		End Try
  End Sub

  Public Overridable Sub tlbNumerazioni_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNumerazioni.ItemClick
    Try
      Me.oMenu.RunChild("BS__NUME", "CLS__NUME", Me.oApp.Tr(Me, 128521252906680000, "Numerazioni"), DittaCorrente, "", "", Nothing, "", True, True)
    Catch ex As Exception
			GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
		End Try
  End Sub

  Public Overridable Sub tlbTabBolli_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbTabBolli.ItemClick
    Try
      Me.oMenu.RunChild("BSVEBOTR", "CLSVEBOTR", Me.oApp.Tr(Me, 128521252892016000, "Tabella bolli"), DittaCorrente, "", "", Nothing, "", True, True)
    Catch ex As Exception
			GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
		End Try
  End Sub

  ''' <summary>
  ''' Rebuilds the body table in the order of the pressed sort button, then moves to the first row.
  ''' </summary>
  Public Overridable Sub tlbRiordinarighe_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRiordinarighe.ItemClick
    Dim dtRighe As New DataTable
    Dim strOrder As String = ""

    Try
      If Not tsBoll.Visible Then
        Exit Sub
      End If

      ValidaLastControl()

      ' The current row must be written first so its pending edits are part of the copy that gets
      ' reordered.
      If Not Me.oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then
        Exit Sub
      End If

      ' Column sort and filter on the grid are turned off, since the grid would otherwise override
      ' the row order built below.
      grvRighe.DisableColumnSortFilter()

      ' The checks run in sequence, so if more than one button were down the last one would win.
      ' The Ordina handlers keep only one down, and with none down strOrder is empty and the rows
      ' keep their current order.
      If tlbOrdinaRigheRiga.Down Then
        strOrder = "ec_riga"
      End If

      If tlbOrdinaRigheCodiceArticolo.Down Then
        strOrder = "ec_codart"
      End If

      If tlbOrdinaRigheDescrizione.Down Then
        strOrder = "ec_descr"
      End If

      If tlbOrdinaRigheCommessa.Down Then
        strOrder = "ec_commeca"
      End If

      dtRighe = Me.dsBoll.Tables("CORPO").Copy()
      Me.dsBoll.Tables("CORPO").Clear()


      ' ImportRow copies each row with its values and row state into the cleared table in the new
      ' order.
      For Each drChil As DataRow In dtRighe.Select("", strOrder)
        Me.dsBoll.Tables("CORPO").ImportRow(drChil)
      Next
      ' Accepting changes stops the clear-and-reimport from showing up as pending edits.
      Me.dsBoll.Tables("CORPO").AcceptChanges()


      grvRighe.NTSMoveFirstRowColunn()

    Catch ex As Exception
      GestError(ex, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
    Finally
      ' Frees the rows of the temporary copy whether or not the reorder worked.
      dtRighe.Clear()
    End Try

  End Sub

  Public Overridable Sub tlbImpostaStampante_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
    Me.oMenu.ReportImposta(Me)
  End Sub

  ''' <summary>
  ''' The four sort handlers act like radio buttons. Each sets nOrdrig (0 row number, 1 item code, 2
  ''' description, 3 job order) and releases the other three, so the reorder reads a single pressed
  ''' button.
  ''' </summary>
  Public Overridable Sub tlbOrdinaRigheRiga_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinaRigheRiga.ItemClick
     Me.oCleBoll.nOrdrig = 0
    tlbOrdinaRigheCodiceArticolo.Down = False
    tlbOrdinaRigheCommessa.Down = False
  	tlbOrdinaRigheDescrizione.Down = False
  End Sub

  Public Overridable Sub tlbOrdinaRigheCodiceArticolo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinaRigheCodiceArticolo.ItemClick
    Me.oCleBoll.nOrdrig = 1
    tlbOrdinaRigheRiga.Down = False
    tlbOrdinaRigheCommessa.Down = False
    tlbOrdinaRigheDescrizione.Down = False
  End Sub

  Public Overridable Sub tlbOrdinaRigheDescrizione_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinaRigheDescrizione.ItemClick
    Me.oCleBoll.nOrdrig = 2
    tlbOrdinaRigheCodiceArticolo.Down = False
    tlbOrdinaRigheCommessa.Down = False
    tlbOrdinaRigheRiga.Down = False
  End Sub

  Public Overridable Sub tlbOrdinaRigheCommessa_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinaRigheCommessa.ItemClick
    Me.oCleBoll.nOrdrig = 3
    tlbOrdinaRigheCodiceArticolo.Down = False
    tlbOrdinaRigheRiga.Down = False
    tlbOrdinaRigheDescrizione.Down = False
  End Sub

End Class
