' Runs the step-by-step prompting for a picking row on this form, showing one input panel at a
' time for article, phase, commessa, lot, serial, tco, quantity and location.
' ProssimaRichiestaPrel calls itself to move from step to step. It skips a step when flags in
' dtrDati say the article doesn't manage it, or when a value was already read from a barcode
' through oCleMovi. Values go into the last row of the MOVUBIC table, so every step past "art"
' needs that table to have at least one row.
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Columns

Imports SytaVan.CLN__STD
Partial Public Class FRMRMMOVI
    Inherits SytaVan.FRM__CHIL

#Region "Dichiarazioni"

#End Region


    ' lancia le varie richieste (es. arikco) in prelievo
    Public Overridable Sub ProssimaRichiestaPrel(ByVal strTipo As String, ByVal dtrDati As DataRow)
        Try
            ' With no step given, the next one comes from the panel now visible. The checks run in
            ' sequence and the last match wins: if pnQta is visible, strTipo becomes "ubic". If no
            ' panel is visible, strTipo stays empty and no Case matches, so every panel ends
            ' hidden.
            If strTipo = "" Then
                If pnArtico.Visible Then strTipo = "fase"
                If pnFase.Visible Then strTipo = "comm"
                If pnComm.Visible Then strTipo = "lotto"
                If pnLotto.Visible Then strTipo = "matri"
                If pnMatr.Visible Then strTipo = "tco"
                If pnTagl.Visible Then strTipo = "qta"
                If pnQta.Visible Then strTipo = "ubic"
                If pnUbicaz.Visible Then strTipo = "art"
            End If

            ' Every panel is hidden and disabled first, so each step only has to switch on its own
            ' panel.
            pnArtico.Visible = False
            pnArtico.Enabled = False
            pnFase.Visible = False
            pnFase.Enabled = False
            pnComm.Visible = False
            pnComm.Enabled = False
            pnLotto.Visible = False
            pnLotto.Enabled = False
            pnMatr.Visible = False
            pnMatr.Enabled = False
            pnTagl.Visible = False
            pnTagl.Enabled = False
            pnQta.Visible = False
            pnQta.Enabled = False
            pnUbicaz.Visible = False
            pnUbicaz.Enabled = False
            lbNoColloca.SendToBack()
            lbNoColloca.Visible = False
            ' These three buttons are enabled again only in the "art" step, so they are usable
            ' only while a new article is awaited.
            cmdTestata.Enabled = False
            cmdColloca.Enabled = False
            cmdPiede.Enabled = False

            Select Case strTipo

                ' combinata per art
                Case "art"
                    cmdTestata.Enabled = True
                    cmdColloca.Enabled = True
                    cmdPiede.Enabled = True

                    pnArtico.Visible = True
                    pnArtico.Enabled = True
                    edArtico.Focus()

                    ' richiesta fase prelievo
                Case "fase"

                    ' se l'articolo non gestisce fase vai alla combinata richiesta (incluso evtl- cambio ordine)
                    If NTSCStr(dtrDati("gesfase")) = "S" Then

                        ' se ho letto una fase con EAN128 fase non richiedere
                        If oCleMovi.nFaseArticoloDaBarcode > 0 Then

                            ' The phase decoded from the barcode goes into the row being entered.
                            ' Exit Sub stops the phase panel from being shown after the later
                            ' steps have already run.
                            dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("mu_fase") = oCleMovi.nFaseArticoloDaBarcode
                            ProssimaRichiestaPrel("comm", dtrDati)
                            Exit Sub

                        End If

                        pnFase.Visible = True
                        pnFase.Enabled = True
                        pnFase.BringToFront()
                    Else
                        ProssimaRichiestaPrel("comm", dtrDati)
                    End If

                    ' richiesta commessa interna
                Case "comm"

                    ' se è skippato non deve partire su evento grorimmo
                    If NTSCStr(dtrDati("gescomm")) = "S" Then
                        ' Both the button and the editor are enabled here because the "ubic" and
                        ' other branches never touch them.
                        cmdComm.Enabled = True
                        edComm.Enabled = True

                        pnComm.Visible = True
                        pnComm.Enabled = True
                        pnComm.BringToFront()
                        edComm.Focus()
                    Else
                        ProssimaRichiestaPrel("lotto", dtrDati)
                    End If

                    ' richiesta lotto articolo
                Case "lotto"

                    ' se l'articolo non gestisce lotto vai alla combinata richiesta (incluso evtl- cambio ordine)
                    If NTSCStr(dtrDati("geslotto")) = "S" Then

                        ' se ho letto una EAN128 del lotto non richiedere (a questo punto posso solo confermare)
                        If oCleMovi.strEAN128Lotto <> "" Then

                            ' numlotto starts at 0 and is written to mu_lotto as it stands after
                            ' the VerificaLotto call. The raw barcode text is kept apart in
                            ' xx_lottox.
                            Dim dtrMovi As DataRow
                            Dim numlotto As Integer = 0

                            dtrMovi = dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1)
                            dtrMovi("xx_lottox") = oCleMovi.strEAN128Lotto
                            oCleMovi.VerificaLotto(oCleMovi.strEAN128Lotto, NTSCStr(dtrMovi("mu_codart")), numlotto)
                            dtrMovi("mu_lotto") = numlotto
                            dtrMovi = Nothing

                            ProssimaRichiestaPrel("matri", dtrDati)
                            Exit Sub

                        End If

                        pnLotto.Visible = True
                        pnLotto.Enabled = True
                        pnLotto.BringToFront()
                        edLotto.Focus()

                        ' An lLotto other than -1 marks a preset lot. Its text is placed in
                        ' edLotto and an Enter is simulated, so the lot is confirmed through the
                        ' same handler as a typed one.
                        If NTSCInt(dtrDati("lLotto")) <> -1 Then
                            edLotto.Text = NTSCStr(dtrDati("strLotto"))
                            edLotto_KeyDown(edLotto, New KeyEventArgs(Keys.Enter))
                        End If
                    Else
                        ' Without lot management, the row's xx_lottox gets deflotto, converted
                        ' with NTSCInt.
                        dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("xx_lottox") = NTSCInt(dtrDati("deflotto"))
                        ProssimaRichiestaPrel("matri", dtrDati)
                    End If

                    ' richiesta matricola
                Case "matri"

                    ' se l'articolo non gestisce matricola vai alla combinata richiesta (incluso evtl- cambio ordine)
                    If NTSCStr(dtrDati("gesmatri")) = "S" Then

                        ' se ho letto una matricola non richiedere
                        If oCleMovi.strEAN128Matric <> "" Then
                            ' A serial read from the barcode jumps straight to "ubic", passing
                            ' over "tco" and "qta". A non-managed serial instead continues to
                            ' "tco".
                            dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("mu_matric") = NTSCStr(oCleMovi.strEAN128Matric)

                            ProssimaRichiestaPrel("ubic", dtrDati)
                            Exit Sub
                        End If

                        pnMatr.Visible = True
                        pnMatr.Enabled = True
                        pnMatr.BringToFront()
                        edMatr.Focus()

                    Else
                        dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("mu_matric") = NTSCStr(dtrDati("defmatri"))
                        ProssimaRichiestaPrel("tco", dtrDati)
                    End If


                Case "tco"

                    ' gestco is tested as a number, so any nonzero value shows pnTagl, while 0 or
                    ' a value NTSCInt turns into 0 skips to quantity.
                    If NTSCInt(dtrDati("gestco")) <> 0 Then
                        pnTagl.Visible = True
                        pnTagl.Enabled = True
                        pnTagl.BringToFront()
                    Else
                        ProssimaRichiestaPrel("qta", dtrDati)
                    End If

                    ' richiesta quantità
                Case "qta"

                    ' se ho già letto la quantità non richiedere
                    If oCleMovi.dQuantDaBarcode <> 0 Then
                        ' A nonzero barcode quantity brings its unit of measure and colli with it,
                        ' and all three overwrite the row before moving on to location.
                        dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("mu_unmis") = oCleMovi.strUnMisDaBarcode
                        dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("mu_colli") = oCleMovi.dColliDaBarcode
                        dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("mu_quant") = oCleMovi.dQuantDaBarcode

                        ProssimaRichiestaPrel("ubic", dtrDati)
                        Exit Sub
                    End If


                    ' se la quantità non è predeterminata richiedi altrimenti salta
                    If NTSCDec(dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("mu_quant")) = 0 Then
                        pnQta.Visible = True
                        pnQta.Enabled = True
                        pnQta.BringToFront()
                        edQta.Focus()
                    Else
                        ProssimaRichiestaPrel("ubic", dtrDati)
                    End If

                    ' richiesta ubicazione
                Case "ubic"
                    lbUbic.TextAlign = System.Drawing.ContentAlignment.TopLeft
                    cmdSiub.Visible = True
                    cmdGiub.Visible = False

                    ' The location is asked interactively only when edUbicaz is blank and neither
                    ' gesubic nor gesubicart is "N". UbicazioneConsigliata receives the edMagapar
                    ' number, the last grid row, lbUbic.Text and dttAbba.
                    If edUbicaz.Text.Trim = "" And NTSCStr(dtrDati("gesubic")) <> "N" And NTSCStr(dtrDati("gesubicart")) <> "N" Then
                        oCleMovi.UbicazioneConsigliata(NTSCInt(edMagapar.Text), grvMovi.GetDataRow(grvMovi.RowCount - 1), lbUbic.Text, dttAbba)

                        cmdUbicaz.Enabled = True
                        edUbicaz.Enabled = True
                        pnUbicaz.Visible = True
                        pnUbicaz.Enabled = True
                        pnUbicaz.BringToFront()
                        edUbic.Focus()
                    Else
                        ' deve assegnare subito ubicazione (per poter fare il testTreeV da stampa)
                        pnUbicaz.Visible = True
                        pnUbicaz.Enabled = True
                        pnUbicaz.BringToFront()

                        ' The location is chosen in this order: the row's mu_ubicazp, then the
                        ' edUbicaz header value, then 12 dashes. For example, if both are blank,
                        ' edUbic gets "------------" before Enter is simulated.
                        edUbic.Text = NTSCStr(dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("mu_ubicazp"))
                        If edUbic.Text.Trim = "" Then edUbic.Text = edUbicaz.Text

                        If edUbic.Text.Trim = "" Then
                            edUbic.Text = "".PadLeft(12, "-"c)
                        End If
                        edUbic_KeyDown(Me, New KeyEventArgs(Keys.Enter))
                    End If
            End Select


        Catch ex As Exception

            Dim strRis As String

            ' Each recursive call has its own Try, so an exception is handled by GestError at the
            ' call that raised it, and the callers then return normally.
            strRis = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub


End Class
