' Handles the command buttons and the line-item grid events of a document-entry form. This code is
' compiled only when MODULE_VEND is False. The summary button copies 8 VAT slots from the header
' row oCleBoll.dttET and 20 counterpart slots from oCleBoll.dttETC into two temporary tables. It
' shows them in a modal FRMVECAST dialog, writes the possibly edited values back and recalculates
' the totals. Paired buttons switch between two header panels and two footer panels. The grid
' handlers enable or disable editors on entry, save the current row on exit, and record keystrokes
' in oCleBoll.strEAN128Barcode and strLastColEdited.
#If MODULE_VEND = False Then
Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL

#Region " Comandi - Eventi "
    '----------------------------------------------------------------------------------------------------
    ' Apre la maschera contenente i castelletti
    '
    Public Overridable Sub cmdCastelletti_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles cmdCastelletti.Click
        ' Both tables are local and are added to the dialog's DataSet below; the same instances
        ' are read back after the dialog closes, so these references must be kept.
        Dim dttIva As New DataTable
        Dim dttContrp As New DataTable

        Dim nCont As Integer = 0
        Dim frmCast As FRMVECAST = Nothing
        Dim outT As CLELBMENU.OutTestata = Nothing

        ' The pending edit is committed and the current grid row saved before any totals are
        ' computed; if the save fails, the sub exits before the dialog is created, so Finally has
        ' nothing to dispose.
        Try
            ValidaLastControl()
            If oCleBoll.RecordSalva(dcBollRighe.Position) = False Then Exit Sub

            ' Eseguendo il calcolo totali viene passato ( tramite outT ) il totale dell'imponibile corpo
            ' da usare sul secondo dataset
            oCleBoll.CalcolaTotali(outT)

            ' Settaggio primo datatable
            dttIva.TableName = "IVA"
            ' Rows.Add in the loop below fills columns by position, so these six columns must stay
            ' in the same order as the six values passed there.
            dttIva.Columns.Add("xx_idiva", GetType(Integer))
            dttIva.Columns.Add("xx_codiva", GetType(Integer))
            dttIva.Columns.Add("xx_imponib", GetType(Decimal))
            dttIva.Columns.Add("xx_imposta", GetType(Decimal))
            dttIva.Columns.Add("xx_imponibv", GetType(Decimal))
            dttIva.Columns.Add("xx_impostav", GetType(Decimal))

            With dttContrp
                .TableName = "CONTROP"
                .Columns.Add("xx_id", GetType(Integer))
                .Columns.Add("xx_ccontr", GetType(Integer))
                .Columns.Add("xx_impcont", GetType(Decimal))
                .Columns.Add("xx_impcontv", GetType(Decimal))
            End With

            ' Il castelletto IVA memorizzato sul record testata parte dal codice 1 e finisce a 8
            For nCont = 1 To 8
                ' Slot n goes to row n-1, with the slot number as xx_idiva; for example,
                ' et_codiva_3 and et_imponib_3 land in dttIva.Rows(2), and the write-back loop
                ' relies on that same offset.
                dttIva.Rows.Add(nCont, oCleBoll.dttET.Rows(0)("et_codiva_" & nCont.ToString), _
                                oCleBoll.dttET.Rows(0)("et_imponib_" & nCont.ToString), _
                                oCleBoll.dttET.Rows(0)("et_imposta_" & nCont.ToString), _
                                oCleBoll.dttET.Rows(0)("et_imponibv_" & nCont.ToString), _
                                oCleBoll.dttET.Rows(0)("et_impostav_" & nCont.ToString))
            Next
            ' Il castelletto SpeseContr memorizzato sul record testata parte dal codice 1 e finisce a 20
            For nCont = 1 To 20
                ' Same positional layout for the 20 counterpart slots of dttETC: slot 20 becomes
                ' dttContrp.Rows(19) with xx_id = 20.
                dttContrp.Rows.Add(nCont, oCleBoll.dttETC.Rows(0)("tm_ccontr_" & nCont.ToString), _
                                   oCleBoll.dttETC.Rows(0)("tm_impcont_" & nCont.ToString), _
                                   oCleBoll.dttETC.Rows(0)("tm_impcontv_" & nCont.ToString))
            Next

            ' Both tables are marked Unchanged before they are handed over, so any row-state
            ' change seen later comes only from the dialog.
            dttIva.AcceptChanges()
            dttContrp.AcceptChanges()

            frmCast = CType(NTSNewFormModal("FRMVECAST"), FRMVECAST)
            frmCast.Init(oMenu, Nothing, "", Nothing)

            frmCast.InitEntity(oCleBoll)

            ' The dialog's DataSet holds these same table instances, so edits made in its grids
            ' show directly in dttIva and dttContrp.
            frmCast.ds.Tables.Add(dttIva)
            frmCast.ds.Tables.Add(dttContrp)

            ' The dialog grids are locked whenever ckEt_flscdb is unchecked.
            frmCast.bBloccaGriglie = (ckEt_flscdb.Checked = False)
            ' Calcolo e settaggio differenza tra imponibile corpo e imponibile righe
            frmCast.dDiffCorpoRighe = ArrDbl(outT.dTotimpocontr - outT.dTotimporighe, oMenu.TrovaNdec(0))

            ' The write-back below runs however the dialog was closed, since no dialog result is
            ' checked.
            frmCast.ShowDialog()

            ' Settaggio EntityCast --> EntityBoll
            oCleBoll.bHasChangesET = True
            oCleBoll.dttET.Rows(0)("et_dtcomiva") = NTSCDate(frmCast.edDtcomiva.Text)
            For nCont = 1 To 8
                ' This is the reverse of the copy loop: row nCont-1 goes back to slot nCont, so
                ' both loops must keep the same 8-slot range.
                oCleBoll.dttET.Rows(0)("et_codiva_" & nCont.ToString) = dttIva.Rows(nCont - 1)("xx_codiva")
                oCleBoll.dttET.Rows(0)("et_imponib_" & nCont.ToString) = dttIva.Rows(nCont - 1)("xx_imponib")
                oCleBoll.dttET.Rows(0)("et_imposta_" & nCont.ToString) = dttIva.Rows(nCont - 1)("xx_imposta")
                oCleBoll.dttET.Rows(0)("et_imponibv_" & nCont.ToString) = dttIva.Rows(nCont - 1)("xx_imponibv")
                oCleBoll.dttET.Rows(0)("et_impostav_" & nCont.ToString) = dttIva.Rows(nCont - 1)("xx_impostav")
            Next

            For nCont = 1 To 20
                ' Same reverse mapping for the 20 counterpart slots; the range must match the copy
                ' loop or the Rows indexer will fail.
                oCleBoll.dttETC.Rows(0)("tm_ccontr_" & nCont.ToString) = dttContrp.Rows(nCont - 1)("xx_ccontr")
                oCleBoll.dttETC.Rows(0)("tm_impcont_" & nCont.ToString) = dttContrp.Rows(nCont - 1)("xx_impcont")
                oCleBoll.dttETC.Rows(0)("tm_impcontv_" & nCont.ToString) = dttContrp.Rows(nCont - 1)("xx_impcontv")
            Next

            ' Aggiornamento Castelletti
            oCleBoll.CalcolaTotali()
        Catch exc As Exception
            ' If an exception is raised partway through the write-back, the slots already copied
            ' stay modified in dttET and dttETC.
            Dim strErrore As String = GestError(exc, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            outT = Nothing
            ' Finally also runs on the early Exit Sub; frmCast is still Nothing then, so it is
            ' disposed only once it has been created.
            If frmCast Is Nothing = False Then frmCast.Dispose()
            frmCast = Nothing
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' Visualto il riquadro Dati Testata1
    Public Overridable Sub cmdDatiTesta1_Click(sender As Object, e As EventArgs) Handles cmdDatiTesta1.Click

        Try
            ' The two header buttons work like tabs: bold marks the active one, and each new Font
            ' is built from the current font with only the style changed.
            cmdDatiTesta1.Font = New Font(cmdDatiTesta1.Font, FontStyle.Bold)

            If cmdDatiTesta2.Font.Bold = True Then
                cmdDatiTesta2.Font = New Font(cmdDatiTesta2.Font, FontStyle.Regular)
            End If

            ' The hidden panel is undocked and the shown one docked Fill, so only one panel fills
            ' the area at a time.
            pnDatiTesta2.Visible = False
            pnDatiTesta2.Dock = DockStyle.None
            pnDatiTesta1.Visible = True
            pnDatiTesta1.Dock = DockStyle.Fill

        Catch exc As Exception
            Dim strErrore As String = GestError(exc, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '----------------------------------------------------------------------------------------------------
    ' Visualto il riquadro Dati Testata2
    Public Overridable Sub cmdDatiTesta2_Click(sender As Object, e As EventArgs) Handles cmdDatiTesta2.Click

        Try
            ' This mirrors cmdDatiTesta1_Click, with the bold state and panel roles swapped.
            If cmdDatiTesta1.Font.Bold = True Then
                cmdDatiTesta1.Font = New Font(cmdDatiTesta1.Font, FontStyle.Regular)
            End If
            cmdDatiTesta2.Font = New Font(cmdDatiTesta2.Font, FontStyle.Bold)

            pnDatiTesta1.Visible = False
            pnDatiTesta1.Dock = DockStyle.None
            pnDatiTesta2.Visible = True
            pnDatiTesta2.Dock = DockStyle.Fill

        Catch exc As Exception
            Dim strErrore As String = GestError(exc, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '----------------------------------------------------------------------------------------------------
    ' Visualto il riquadro Piede Totali
    Public Overridable Sub cmdPiedeTotali_Click(sender As Object, e As EventArgs) Handles cmdPiedeTotali.Click

        Try
            ' Same tab pattern for the two footer panels, with the totals panel active.
            cmdPiedeTotali.Font = New Font(cmdPiedeTotali.Font, FontStyle.Bold)

            If cmdPiedeTrasporto.Font.Bold = True Then
                cmdPiedeTrasporto.Font = New Font(cmdPiedeTrasporto.Font, FontStyle.Regular)
            End If

            pnPiedeTrasporto.Visible = False
            pnPiedeTrasporto.Dock = DockStyle.None
            pnPiedeTotali.Visible = True
            pnPiedeTotali.Dock = DockStyle.Fill

        Catch exc As Exception
            Dim strErrore As String = GestError(exc, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' Visualto il riquadro Piede Trasporto & Altro 

    Public Overridable Sub cmdPiedeAltro1_Click(sender As Object, e As EventArgs) Handles cmdPiedeTrasporto.Click

        Try
            ' This mirrors cmdPiedeTotali_Click, making the transport panel active.
            If cmdPiedeTotali.Font.Bold = True Then
                cmdPiedeTotali.Font = New Font(cmdPiedeTotali.Font, FontStyle.Regular)
            End If
            cmdPiedeTrasporto.Font = New Font(cmdPiedeTrasporto.Font, FontStyle.Bold)

            pnPiedeTotali.Visible = False
            pnPiedeTotali.Dock = DockStyle.None
            pnPiedeTrasporto.Visible = True
            pnPiedeTrasporto.Dock = DockStyle.Fill

        Catch exc As Exception
            Dim strErrore As String = GestError(exc, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    ''' <summary>
    ''' Item, quantity, price, discount and VAT editors are locked when the document is retail
    ''' (tm_retail = "S") or bCa2InCG is True; bCa2InCG alone also locks the date, cost-centre, job
    ''' and division editors.
    ''' </summary>
    Public Overridable Sub grRighe_Enter(sender As Object, e As EventArgs) Handles grRighe.Enter
        Try
            If CLN__STD.NTSCStr(oCleBoll.dttETC.Rows(0)("tm_retail")) = "S" Or bCa2InCG = True Then
                ec_codart.Enabled = False
                ec_fase.Enabled = False
                ec_unmis.Enabled = False
                ec_colli.Enabled = False
                ec_quant.Enabled = False
                ec_prezzo.Enabled = False
                ec_preziva.Enabled = False
                ec_prezvalc.Enabled = False
                ec_scont1.Enabled = False
                ec_scont2.Enabled = False
                ec_scont3.Enabled = False
                ec_scont4.Enabled = False
                ec_scont5.Enabled = False
                ec_scont6.Enabled = False
                ec_codiva.Enabled = False
                ec_stasino.Enabled = False
                If bCa2InCG = True Then
                    ec_datini.Enabled = False
                    ec_datfin.Enabled = False
                    ec_codcena.Enabled = False
                    ec_codcfam.Enabled = False
                    ec_commeca.Enabled = False
                    ec_subcommeca.Enabled = False
                    ec_coddivi.Enabled = False
                End If

            End If

            ' The value editors are disabled for et_tipork "T", when scorporo is checked, or when
            ' a nonzero currency code is set. Otherwise they go through GctlSetVisEnab, but only
            ' for non-retail documents without bCa2InCG; in other cases they are left as they
            ' were.
            If oCleBoll.dttET.Rows(0)("et_tipork").ToString = "T" Or ckEt_scorpo.Checked = True _
                Or CLN__STD.NTSCInt(edEt_valuta.Text) <> 0 Then
                ec_valore.Enabled = False
                xxo_vallordo.Enabled = False
            Else
                If CLN__STD.NTSCStr(oCleBoll.dttETC.Rows(0)("tm_retail")) <> "S" And bCa2InCG = False Then
                    GctlSetVisEnab(ec_valore, False)
                    GctlSetVisEnab(xxo_vallordo, False)
                End If
            End If
            ' Runs on every grid entry, after all the other enable settings.
            AbilitaCellaCodart()

        Catch exc As Exception
            Dim strErrore As String = GestError(exc, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grRighe_Leave(sender As Object, e As EventArgs) Handles grRighe.Leave
        Dim dtr As DataRow = Nothing
        Try
            ' The wait cursor is reset in Finally on every path, including both early exits.
            Me.Cursor = Cursors.WaitCursor

            ' If this check fails, or the row save below fails, focus is put back on the grid so
            ' the user cannot leave it.
            If GctlControllaOutNotEqual("grvRighe") = False Then
                grRighe.Focus()
                Exit Sub
            End If

            ' Order proposal runs before the save, so the saved row reflects anything it sets.
            ProponiEvasioneOrdini()
            If oCleBoll.RecordSalva(dcBollRighe.Position, , dtr) = False Then
                grRighe.Focus()
                Exit Sub
            End If

            ' CORPO changes are accepted only after RecordSalva succeeded.
            dsBoll.Tables("CORPO").AcceptChanges()

            SettaCampiValuta()
        Catch exc As Exception
            Dim strErrore As String = GestError(exc, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Public Overridable Sub grRighe_EditorKeyPress(sender As Object, e As KeyPressEventArgs) Handles grRighe.EditorKeyPress
        Try

            ' Exits when a current data row exists; only when there is none is the focused column
            ' saved, and only if it is ec_codart or ec_matric.
            If grvRighe.NTSGetCurrentDataRow() Is Nothing = False Then Exit Sub
            If (grvRighe.FocusedColumn.Name = "ec_codart" Or grvRighe.FocusedColumn.Name = "ec_matric") Then strLastColEdited = grvRighe.FocusedColumn.Name

        Catch exc As Exception
            Dim strErrore As String = GestError(exc, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------------
    '*** 20121106 EVENTO: Gestione barcode EAN128: su grvRighe: Se il focus è nella colonna codart,
    '*** gestisco l'evento EditorKeyDown perchè il barcode EAN128 invia la combinazione:
    '*** ctrl+a + barcode + ctrl+a
    '*** senza questa gestione non è possibile catturare il ctrl+a da cui iniziano le decodifiche
    '----------------------------------------------------------------------------------------------------
    Public Overridable Sub grRighe_EditorKeyDown(sender As Object, e As KeyEventArgs) Handles grRighe.EditorKeyDown
        Try
            ' Each key pressed in the item column is appended as its Keys name plus "§"; for
            ' example, Ctrl+A and then 1 add "ControlKey§A§D1§".
            If (grvRighe.FocusedColumn.Name = "ec_codart") Then
                oCleBoll.strEAN128Barcode = oCleBoll.strEAN128Barcode & e.KeyCode.ToString & "§"
            End If

        Catch exc As Exception
            Dim strErrore As String = GestError(exc, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

End Class
#End If
