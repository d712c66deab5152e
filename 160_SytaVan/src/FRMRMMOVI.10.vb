' Handles the button and grid events of the movement form. It switches between the function,
' movement, info, tool and pnAbba panels, prints article and load-unit labels through the report
' engine, and reacts to focus changes in the movement grid. Article label printing stores the
' chosen MOVUBIC rows in TTSTMATS under a fresh instance id, then filters the report on that id.
' Both print handlers switch oMenu to reuse the last printer and restore that setting in Finally.
' PannelloVisibile hides every listed panel and then shows the one named by a short code, while
' the smaller click handlers toggle single panels on top of that layout.
Imports BE__FRWK

Imports SytaVan.CLN__STD
Imports SytaVan.CLN__LIN
Imports SytaVan.CLE__APP

Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls


Partial Public Class FRMRMMOVI
    Inherits FRM__CHIL

#Region " Dichiarazioni "


#End Region

#Region " Menu "

#End Region

#Region " Inizio "

#End Region

#Region " Ubic "

#End Region

#Region " Articolo "


#End Region

#Region " Informazioni "

#End Region

#Region " Piede "
#End Region

#Region " Abbassamento "
#End Region

#Region " Movimentazione "

    Public Sub cmdEticArti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEticArti.Click
        Dim bRet As Boolean
        Dim i As Integer
        Dim iID As Integer
        ' Sized to one element so the focused-row branch can write index 0 directly; the other two
        ' branches replace the whole array.
        Dim RigheSelezionate(0) As DataRow

        Dim IdRep As Integer
        Dim iTot As Integer
        Dim cError As String

        Dim source(,) As Object
        Dim udm As Integer
        Dim cSelFormula As String
        Dim Dr() As DataRow
        Dim drNew As DataRow
        Dim bPrinterSet As Boolean = False

        Try
            '---------------ID--------------------------
            iID = oMenu.GetTblInstId("TTSTMATS", False)
            oMenu.ResetTblInstId("TTSTMATS", False, iID)
            '------------------------------------------

            'Archivio le righe selezionate nella struttura temporanea
            'Prima controlliamo che c'è qualcosa da stampare
            If grvMovi.RowCount = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128835871272489908, "Non ci sono righe da stampare."))
                Exit Sub
            End If

            ' Yes keeps only the focused row. No takes every current row of MOVUBIC, because
            ' Select with an empty filter returns all rows regardless of the filter or sort the
            ' grid applies.
            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128835872733758612, "Stampo solo la riga selezionata (""SI"") o tutto (""NO"")")) = Windows.Forms.DialogResult.Yes Then
                ' The focused data row is taken from the grid, whatever sorting or filter it shows.
                If grvMovi.NTSGetCurrentDataRow Is Nothing Then
                    RigheSelezionate = New DataRow() {}
                Else
                    RigheSelezionate(0) = grvMovi.NTSGetCurrentDataRow
                End If
            Else
                RigheSelezionate = dsMovi.Tables("MOVUBIC").Select("")
            End If

            ' This triggers when MOVUBIC has no rows, or when no data row is focused.
            If RigheSelezionate.Length = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128835873912836204, "Non c'è nulla da stampare"))
                Exit Sub
            End If

            ' This answer only decides the udm value handed to InserisciTTSTMATS; how that value
            ' becomes a number of labels is left to InserisciTTSTMATS.
            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128835875307229052, "Stampo una etichetta (""SI"") o lo stesso numero della quantità (""NO"")")) = Windows.Forms.DialogResult.Yes Then
                'E' stato scelto "SI"
                udm = 0 '0 è l'UDM principale
            Else
                'E' stata scelto no
                udm = 1 '1 è l'UDM secondaria
            End If

            '--------------------------------------


            'Prima Creo Temporanea
            If Not (oCleMovi.InserisciTTSTMATS(iID, udm, RigheSelezionate)) Then
                ' Leaving here happens before bPrinterSet is set, so the Finally block neither
                ' restores the printer flags nor resets TTSTMATS for this id.
                Exit Sub
            End If

            ' Print jobs reuse the last printer without asking. bPrinterSet records that these two
            ' flags were changed, so Finally restores them only in that case.
            oMenu.ReportUseLastPrinter = True
            oMenu.ReportSetprinter = False
            bPrinterSet = True

            'Vado aggiungere anche il filtro (sulla colonna instId)
            cSelFormula = "{TTSTMATS.codditt} = '" & DittaCorrente & "'" & _
                        " AND {TTSTMATS.instid} = " & iID

            ' The selection formula limits the report to this company and this instance id, so
            ' rows stored by other runs in the same table are not printed. For example, company
            ' ABC and iID 42 give {TTSTMATS.codditt} = 'ABC' AND {TTSTMATS.instid} = 42.
            source = oMenu.ReportPEInit(oApp.Ditta, Me, "Bspkstet", "Reports2", " ", _
                                    0, 1, "BSMGETTE.RPT", False, "Etichette Articolo", False)

            ' A Nothing result means there is no report job to run. This early exit still passes
            ' through Finally, which restores the printer flags and resets TTSTMATS.
            If source Is Nothing Then Exit Sub
            Dim igg As Integer
            ' Each column of source describes one report job: row 0 holds the job number, and row
            ' 2 holds the text that CrpeResolveFormula merges with cSelFormula before ReportPEVai
            ' starts the job.
            For igg = LBound(source, 2) To UBound(source, 2)
                IdRep = oMenu.PESetSelectionFormula(NTSCInt(source(0, igg)), CrpeResolveFormula(Me, CStr(source(2, igg)), cSelFormula))
                IdRep = oMenu.ReportPEVai(NTSCInt(source(0, igg)))
            Next

            '--------------------------------------

            System.Threading.Thread.Sleep(2000)

            '-------------------------------------------

        Catch ex As Exception
            ' GestError logs and shows the error, and Finally still restores the printer flags
            ' when they were switched.
            cError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        Finally
            ' On the normal path this runs after the two-second pause that follows the job loop,
            ' so the instance rows are emptied only after the jobs have been started.
            If bPrinterSet Then
                oMenu.ReportSetprinter = True
                oMenu.ReportUseLastPrinter = False
                'dopo aver terminato la stampe svuotiamo la struttura TTSTMATS (Tabella temporanea di stampa)
                oMenu.ResetTblInstId("TTSTMATS", False, iID)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Prints load-unit labels for the pallet on the focused movement row. It uses the same
    ''' last-printer switch as cmdEticArti_Click, but filters the report by pallet id instead of by
    ''' a temporary table.
    ''' </summary>
    Public Sub cmdStampaUdC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStampaUdC.Click
        Dim IdRep As Integer
        Dim source(,) As Object
        Dim cSelFormula As String
        Dim cError As String
        Dim IdTemp As Integer
        Dim bPrinterSet As Boolean = False

        Try
            'Controllo che ci sia una riga selezionata
            If Me.grvMovi.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129973560591609772, "Selezionare una riga per proseguire."))
                Exit Sub
            End If

            ' A row with a blank mu_idpall leaves with no message, unlike the missing-row case
            ' above.
            If NTSCStr(Me.grvMovi.NTSGetCurrentDataRow("mu_idpall")).Trim = "" Then
                'Non c'è un pallet di magazzino sul movimento
                Exit Sub
            End If

            'Vado aggiungere anche il filtro (sulla colonna id pallet)
            cSelFormula = "{tpallet.codditt} = '" & DittaCorrente & "'" & _
                        " AND {mpallet.mp_idpall} = '" & _
                        NTSCStr(Me.grvMovi.NTSGetCurrentDataRow("mu_idpall")) & "'"

            ' bPrinterSet is set before ReportPEInit, so Finally restores the printer flags even
            ' when ReportPEInit returns Nothing or throws.
            oMenu.ReportUseLastPrinter = True
            oMenu.ReportSetprinter = False
            bPrinterSet = True

            source = oMenu.ReportPEInit(oApp.Ditta, Me, "BNRMMOVI", "Reports1", " ", _
                                    0, 1, "BSRMSTUC.RPT", False, "Stampa etichette unità di carico", False)

            If source Is Nothing Then Exit Sub
            Dim igg As Integer
            ' This is the same per-job loop as for article labels: row 0 of source gives the job
            ' number, and row 2 gives the text resolved together with cSelFormula.
            For igg = LBound(source, 2) To UBound(source, 2)
                IdTemp = oMenu.PESetSelectionFormula(NTSCInt(source(0, igg)), CrpeResolveFormula(Me, NTSCStr(source(2, igg)), cSelFormula))
                IdTemp = oMenu.ReportPEVai(NTSCInt(source(0, igg)))
            Next

        Catch ex As Exception
            cError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        Finally
            If bPrinterSet Then
                oMenu.ReportSetprinter = True
                oMenu.ReportUseLastPrinter = False
            End If
        End Try
    End Sub

    Public Sub ckInfoLotto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckInfoLotto.CheckedChanged
        Try
            ' Re-runs cmdEsisubic_Click with Me as sender and Nothing as event args each time the
            ' checkbox flips, in either direction.
            cmdEsisubic_Click(Me, Nothing)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub ckInfoComm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckInfoComm.CheckedChanged
        Try
            ' Same re-run as for ckInfoLotto, triggered by this checkbox.
            cmdEsisubic_Click(Me, Nothing)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub cmdIndAbbassa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIndAbbassa.Click
        Try

            ' Reverses the visibility changes of cmdStock_Click: hides pnAbba and brings back
            ' pnFunz and pnUbic. The docking that cmdStock_Click applies to pnAbba is left in
            ' place.
            pnAbba.Visible = False
            pnAbba.Enabled = False

            'Ripristino pannello principale
            pnFunz.Visible = True
            pnFunz.Enabled = True
            pnUbic.Visible = True


        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub cmdMovi_Click(ByVal sender As system.object, _
                            ByVal e As system.eventargs) _
                            Handles cmdMovi.Click
        Try
            ' Swaps the function panel for pnMovi. Nothing here hides pnMovi again;
            ' PannelloVisibile does that on its next call.
            pnFunz.Visible = False
            pnFunz.Enabled = False

            pnMovi.Visible = True
            pnMovi.Enabled = True


        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub cmdInfo_Click(ByVal sender As system.object, _
                            ByVal e As system.eventargs) _
                            Handles cmdInfo.Click
        Try
            ' Same swap as cmdMovi_Click, showing pnInfo instead.
            pnFunz.Visible = False
            pnFunz.Enabled = False

            pnInfo.Visible = True
            pnInfo.Enabled = True


        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Sub cmdStrum_Click(ByVal sender As system.object, _
                                 ByVal e As system.eventargs) _
                                 Handles cmdStrum.Click
        Try
            ' Same swap as cmdMovi_Click, showing pnStrum instead.
            pnFunz.Visible = False
            pnFunz.Enabled = False

            pnStrum.Visible = True
            pnStrum.Enabled = True


        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


#End Region

#Region " Informazioni "

    ''' <summary>
    ''' Passes the warehouse number from edMagapar and dttAbba to CheckAbbassamenti. Only when that
    ''' returns True does it replace the function panel with the pnAbba grid.
    ''' </summary>
    Public Sub cmdStock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStock.Click
        Try

            'In diversi casi si devono abbassare le scorte a magazzino, questa funzionalità viene fatta partire dalla ricerca scorta e si effettuerà su tutto il magazzino.
            'devo controllare se ci sono degli coperti sullo stesso ubicazione( causati dalla gestione del prelievo sbagliato, operatore sfasato con le ubicazioni)
            If Not oCleMovi.CheckAbbassamenti(NTSCInt(Me.edMagapar.Text), dttAbba) Then Exit Sub

            'Nascondo il pannello
            pnFunz.Visible = False
            pnFunz.Enabled = False
            pnUbic.Visible = False
            'Visualizzo la griglia degli abbassamenti a magazzino
            pnAbba.Dock = DockStyle.Fill
            ' Docked to fill and brought to the front so it covers the panels hidden above.
            pnAbba.BringToFront()
            pnAbba.Visible = True
            pnAbba.Enabled = True
            ' dcAbba sits between dttAbba and grAbba, so the grid shows whatever CheckAbbassamenti
            ' left in dttAbba.
            dcAbba.DataSource = dttAbba
            grAbba.DataSource = dcAbba

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub cmdSuInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSuInfo.Click
        Try
            ' The up and down buttons move the focused row of grvInfo; the left and right buttons
            ' below move the focused column.
            grvInfo.MovePrev()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub cmdGiuInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGiuInfo.Click
        Try
            grvInfo.MoveNext()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub cmdSxInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSxInfo.Click
        Try
            grvInfo.NTSMovePreviousColunn()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub cmdDxInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDxInfo.Click
        Try
            grvInfo.NTSMoveNextColunn()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub cmdAnnullaInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnullaInfo.Click
        Try
            ' Closes pnInformazioni and returns to pnInfo, with pnMenu and pnUbic shown again.
            pnInfo.Visible = True
            pnInfo.Enabled = True
            pnMenu.Visible = True
            pnUbic.Visible = True
            pnInformazioni.Visible = False
            pnInformazioni.Enabled = False

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " Procedure "

    ''' <summary>
    ''' Acts only while strStatus is "C" and ckCollvel is checked; every other focus change is
    ''' ignored.
    ''' </summary>
    Public Sub grvMovi_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvMovi.NTSFocusedRowChanged
        Dim cError As String

        Try
            If (grvMovi Is Nothing) Then Exit Sub
            ' Stops on an empty grid, before any column of the focused row is read.
            If Me.grvMovi.RowCount = 0 Then Exit Sub

            If strStatus = "C" Then
                If Me.ckCollvel.Checked = True Then
                    ' AggiornaDati receives the article and warehouse of the newly focused row
                    ' together with dttDati.Rows(0), so dttDati must already hold a row. A False
                    ' result skips both the next request and the enabling step below.
                    If Not oCleMovi.AggiornaDati(NTSCStr(grvMovi.NTSGetCurrentDataRow("mu_codart")), _
                                             NTSCInt(grvMovi.NTSGetCurrentDataRow("mu_magaz1")), dttDati.Rows(0)) Then Exit Sub

                    ' With ckCommecaa checked, the next collocation request is "comm" and
                    ' bCommecaa becomes True. This handler only ever sets bCommecaa to True.
                    If ckCommecaa.Checked = True Then
                        bCommecaa = True
                        ProssimaRichiestaColl("comm", dttDati.Rows(0))
                    Else
                        ProssimaRichiestaColl("ubic", dttDati.Rows(0))
                    End If

                    ' Rows whose xx_status is "V" lock edUbic and edComm; any other status,
                    ' including an empty one, unlocks them.
                    If NTSCStr(grvMovi.GetDataRow(grvMovi.FocusedRowHandle).Item("xx_status")) <> "V" Then
                        edUbic.Enabled = True
                        edComm.Enabled = True
                    Else
                        edUbic.Enabled = False
                        edComm.Enabled = False
                    End If
                End If
            End If

        Catch ex As Exception
            cError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Resets the form to the menu with every listed panel hidden, then opens the single panel
    ''' named by strNome: "iniz", "prel", "coll", "pied" or "apri". Any other value leaves only
    ''' pnMenu shown.
    ''' </summary>
    Public Sub PannelloVisibile(ByVal strNome As String)
        Dim cError As String

        Try
            'Visualizzo tutti come abilitati
            cmdColloca.Enabled = True
            cmdTestata.Enabled = True
            cmdPrelievo.Enabled = True
            cmdPiede.Enabled = True

            pnMenu.Visible = True
            pnMenu.Enabled = True
            pnInizio.Visible = False
            pnInizio.Enabled = False
            pnUbic.Visible = False
            pnUbic.Enabled = False
            pnPiede.Visible = False
            pnPiede.Enabled = False
            pnApri.Visible = False
            pnApri.Enabled = False
            pnInfo.Visible = False
            pnInfo.Enabled = False
            pnMovi.Visible = False
            pnMovi.Enabled = False
            pnFunz.Visible = False
            pnFunz.Enabled = False
            pnStrum.Visible = False
            pnStrum.Enabled = False
            pnAbba.Visible = False
            pnAbba.Enabled = False
            pnInformazioni.Visible = False
            pnInformazioni.Enabled = False
            pnUbicaz.Visible = False
            pnUbicaz.Enabled = False


            'Rendo visibile il pannello richiesto
            Select Case strNome
                Case "iniz"
                    cmdTestata.Enabled = False
                    ' No other case here resets this color, so cmdTestata stays aquamarine after
                    ' later calls.
                    cmdTestata.BackColor = Color.Aquamarine


                    pnInizio.Enabled = True
                    pnInizio.Visible = True
                    edUbicaz.Focus()

                Case "prel"
                    ' pnArtico is not in the reset list above, so "prel" and "coll" set it
                    ' explicitly every time.
                    MostraColonneEssenziali()
                    cmdPrelievo.Enabled = False

                    If ckBestfit.Checked Then
                        grvMovi.BestFitColumns()
                    End If

                    pnUbic.Enabled = True
                    pnUbic.Visible = True

                    pnFunz.Enabled = True
                    pnFunz.Visible = True

                    pnArtico.Enabled = True
                    pnArtico.Visible = True

                    edArtico.Focus()

                Case "coll"
                    MostraColonneEssenziali()
                    cmdColloca.Enabled = False

                    If ckBestfit.Checked Then
                        grvMovi.BestFitColumns()
                    End If

                    pnUbic.Enabled = True
                    pnUbic.Visible = True

                    pnFunz.Enabled = True
                    pnFunz.Visible = True

                    ' Or evaluates both sides, so MOVUBIC must exist even when the grid is empty.
                    ' Rows with a null xx_status do not match the filter either. When no row
                    ' matches, the article panel stays hidden and edArtico gets no focus.
                    If grvMovi.RowCount = 0 Or dsMovi.Tables("MOVUBIC").Select("xx_status <> 'V'").Length = 0 Then
                        pnArtico.Visible = False
                        pnArtico.Enabled = False
                        Exit Sub
                    End If

                    pnArtico.Enabled = True
                    pnArtico.Visible = True
                    edArtico.Focus()

                Case "pied"
                    cmdPiede.Enabled = False

                    pnPiede.Enabled = True
                    pnPiede.Visible = True

                Case "apri"

                    ' Moves pnApri to the form origin and hides the menu; this is the only case
                    ' that hides pnMenu.
                    pnApri.Location = New Point(0, 0)

                    pnMenu.Visible = False
                    pnMenu.Enabled = False

                    pnApri.Enabled = True
                    pnApri.Visible = True

            End Select

        Catch ex As Exception
            cError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try
    End Sub

#End Region

End Class
