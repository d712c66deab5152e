' Steers the entry of one movement row through a chain of input panels (item, phase, job order,
' lot, serial, size, location), showing one panel at a time and jumping straight past steps the
' item's flags say are not managed. Steps call ProssimaRichiestaColl recursively with the next
' step name, so one call can cross several steps before a panel is shown. Rows of the MOVUBIC
' table in dsMovi are marked done by setting xx_status to 'V', and the grid grvMovi is searched to
' focus the matching row. The other routines cancel pending edits, adjust which grid columns and
' fonts are shown, play feedback sounds, print a load-unit label through the report engine and
' check lot stock before a pick.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDB
Imports System.Data.SqlClient
Imports SytaVan.CLE__APP
Imports System.Data.OleDb
Imports SytaVan.CLN__APP


Partial Public Class FRMRMMOVI
    Inherits SytaVan.FRM__CHIL




    '[02304] (FISSO IL VALORE CHE VIENE CARICATO DALLO SL)

#Region " Windows Form Designer generated code "

#End Region


    ''' <summary>
    ''' strTipo names the step to show next; an empty strTipo means "advance from whatever panel is
    ''' visible now", and dtrDati holds the item flags (gesfase, gescomm, geslotto, ...) read at
    ''' every step.
    ''' </summary>
    Public Sub ProssimaRichiestaColl(ByVal strTipo As String, ByVal dtrDati As DataRow)

        Try

            ' Later checks override earlier ones, so if several panels were visible the last match
            ' wins; for example a visible pnLotto gives "matri", and a visible pnTagl gives "comm"
            ' or "ubic" depending on ckCommecaa.
            If strTipo = "" Then

                If pnArtico.Visible Then strTipo = "fase"
                If pnFase.Visible Then strTipo = "comm"
                If pnComm.Visible Then strTipo = "lotto"
                If pnLotto.Visible Then strTipo = "matri"
                If pnMatr.Visible Then strTipo = "tco"

                If pnTagl.Visible Then
                    If ckCommecaa.Checked Then
                        strTipo = "comm"
                        bCommecaa = True
                    Else
                        strTipo = "ubic"
                    End If
                End If

                If pnUbicaz.Visible Then strTipo = "art"

            End If

            ' Every panel is hidden and disabled first, so at most the one panel chosen below ends
            ' up visible.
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

            ' With an empty grid there is nothing to place, so the header, pick and footer
            ' commands are re-enabled and no step is shown.
            If grvMovi.RowCount = 0 Then
                cmdTestata.Enabled = True
                cmdPrelievo.Enabled = True
                cmdPiede.Enabled = True
                Exit Sub
            Else
                cmdTestata.Enabled = False
                cmdPrelievo.Enabled = False
                cmdPiede.Enabled = False
            End If

            ' When no row is left with a status other than 'V', every row is done: the notice
            ' label covers the item panel area and the commands are unlocked.
            If dsMovi.Tables("MOVUBIC").Select("xx_status <> 'V'").Length = 0 Then
                lbNoColloca.Size = pnArtico.Size
                lbNoColloca.BringToFront()
                lbNoColloca.Visible = True
                cmdTestata.Enabled = True
                cmdPrelievo.Enabled = True
                cmdPiede.Enabled = True
                Exit Sub
            End If

            ' The item step is the only one that unlocks the header, pick and footer commands; the
            ' steps after it keep them locked unless stated otherwise.
            Select Case strTipo

                Case "art"
                    cmdTestata.Enabled = True
                    cmdPrelievo.Enabled = True
                    cmdPiede.Enabled = True
                    If grvMovi.RowCount = 0 Then
                        pnArtico.Visible = False
                        pnArtico.Enabled = False
                    Else
                        pnArtico.Visible = True
                        pnArtico.Enabled = True
                        edArtico.Focus()
                    End If

                Case "fase"
                    If NTSCStr(dtrDati("gesfase")) = "S" Then
                        ' A phase taken from the barcode skips the phase panel and goes on to
                        ' the job-order step.
                        If oCleMovi.nFaseArticoloDaBarcode > 0 Then
                            dtrDati("mu_fase") = oCleMovi.nFaseArticoloDaBarcode
                            ProssimaRichiestaColl("comm", dtrDati)

                        Else
                            pnFase.Visible = True
                            pnFase.Enabled = True
                        End If

                    Else
                        ProssimaRichiestaColl("comm", dtrDati)
                    End If

                Case "comm"
                    ' With bCommecaa set, the job-order panel is shown but the header, pick and
                    ' footer commands stay usable instead of enabling cmdComm and edComm.
                    If NTSCStr(dtrDati("gescomm")) = "S" Then
                        If bCommecaa Then
                            cmdPrelievo.Enabled = True
                            cmdTestata.Enabled = True
                            cmdPiede.Enabled = True
                        Else
                            cmdComm.Enabled = True
                            edComm.Enabled = True
                        End If
                        pnComm.Visible = True
                        pnComm.Enabled = True
                        edComm.Focus()
                    Else
                        If bCommecaa Then
                            '---18/09/2008 gestione comm generica
                            ProssimaRichiestaColl("ubic", dtrDati)
                            ' The flag is cleared only after the recursive call returns, so the
                            ' "ubic" step still sees it set.
                            bCommecaa = False
                        Else
                            ProssimaRichiestaColl("lotto", dtrDati)
                        End If
                    End If

                Case "lotto"
                    If NTSCStr(dtrDati("geslotto")) = "S" Then
                        ' A lot already read from an EAN128 code fills strLotto and skips the lot
                        ' panel.
                        If oCleMovi.strEAN128Lotto <> "" Then
                            dtrDati("strLotto") = oCleMovi.strEAN128Lotto
                            ProssimaRichiestaColl("matri", dtrDati)
                        Else
                            pnLotto.Visible = True
                            pnLotto.Enabled = True
                            edLotto.Focus()

                            ' When lLotto in the row is not -1 a lot is already known, so it is
                            ' written into edLotto and Enter is simulated to confirm it without
                            ' typing.
                            If NTSCInt(dtrDati("lLotto")) <> -1 Then
                                edLotto.Text = NTSCStr(dtrDati("strLotto"))
                                edLotto_KeyDown(edLotto, New KeyEventArgs(Keys.Enter))
                            End If

                        End If

                    Else
                        ' Items without lot management take the default lot into the form field
                        ' lLotto, which later narrows the row search in the "ubic" step.
                        lLotto = NTSCInt(dtrDati("deflotto"))
                        ProssimaRichiestaColl("matri", dtrDati)
                    End If

                Case "matri"
                    If NTSCStr(dtrDati("gesmatri")) = "S" Then
                        If oCleMovi.strEAN128Matric <> "" Then
                            dtrDati("mu_matric") = NTSCStr(oCleMovi.strEAN128Matric)
                            ProssimaRichiestaColl("ubic", dtrDati)
                        Else
                            pnMatr.Visible = True
                            pnMatr.Enabled = True
                            edMatr.Focus()
                        End If
                    Else
                        ' Without serial management the default serial goes into strMatric, used
                        ' in the same row search.
                        strMatric = NTSCStr(dtrDati("defmatri"))
                        ProssimaRichiestaColl("tco", dtrDati)
                    End If

                Case "tco"
                    ' The gestco value is read as an integer and used as a condition, so any
                    ' non-zero value shows the size panel.
                    If NTSCInt(dtrDati("gestco")) Then
                        pnTagl.Visible = True
                        pnTagl.Enabled = True

                    Else
                        If ckCommecaa.Checked Then
                            bCommecaa = True
                            ProssimaRichiestaColl("comm", dtrDati)
                        Else
                            ProssimaRichiestaColl("ubic", dtrDati)
                        End If

                    End If


                Case "ubic"
                    lbUbic.Text = oApp.Tr(Me, 128885128746712538, "Ubic.")
                    lbUbic.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                    cmdSiub.Visible = True
                    cmdGiub.Visible = True
                    Dim nDazi As Integer = 0
                    Dim aMovi() As DataRow = Nothing

                    ' With ckCollvel checked, the target row is the one currently focused in the
                    ' grid, and location management is forced on for it.
                    If ckCollvel.Checked Then
                        lIDMovUB = NTSCInt(grvMovi.NTSGetCurrentDataRow()("mu_idmovub"))
                        dtrDati("gesubic") = "S"
                        If NTSCStr(dtrDati("gescomm")) = "N" Or Not ckCommecaa.Checked Then
                            cmdTestata.Enabled = True
                            cmdPrelievo.Enabled = True
                            cmdPiede.Enabled = True
                        End If
                    End If

                    ' A known lIDMovUB selects the row by id; if that row is already 'V' or
                    ' missing, the method exits leaving every panel hidden.
                    If lIDMovUB <> -1 Then
                        aMovi = dsMovi.Tables("MOVUBIC").Select("mu_idmovub = " & lIDMovUB & " AND  xx_status <> 'V'")
                        If aMovi.Length = 0 Then Exit Sub
                    Else
                        With dsMovi.Tables("MOVUBIC")
                            ' Otherwise the filter is built from the values collected in the
                            ' earlier steps, adding a clause only for each value that is set; e.g.
                            ' strArtico "A1", lFase 2 and all others unset give "mu_codart = 'A1'
                            ' AND xx_status <> 'V' AND mu_fase = 2".
                            aMovi = .Select("mu_codart = '" & strArtico & "' AND xx_status <> 'V'" & _
                                            NTSCStr(IIf(lFase <> -1, " AND mu_fase = " & lFase, "")) & _
                                            NTSCStr(IIf(lCommeca <> -1, " AND mu_commecap = " & lCommeca, "")) & _
                                            NTSCStr(IIf(lLotto <> -1, " AND mu_lotto = " & lLotto, "")) & _
                                            NTSCStr(IIf(strTaglia <> "" And strTaglia <> " ", " AND mu_tctaglia = '" & strTaglia & "'", "")) & _
                                            NTSCStr(IIf(strMatric <> "" And strMatric <> " ", " AND mu_matric = '" & strMatric & "'", "")))
                        End With
                    End If

                    ' Zero or several matches are both rejected: an error is shown and the chain
                    ' restarts at the item step.
                    If aMovi.Length <> 1 Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128819228532842591, "Non è possibile identificare univocamente la riga. Provare utilizzando l'opzione 'Colloca Righe Selezionate'"))
                        ProssimaRichiestaColl("art", dttDati.Rows(0))
                        Exit Sub
                    Else
                        lRiga = -1

                        ' The matched table row is mapped to its grid index by comparing
                        ' mu_idmovub as strings; lRiga stays -1 if the grid does not show it.
                        For nDazi = 0 To grvMovi.RowCount - 1
                            If NTSCStr(grvMovi.GetDataRow(nDazi)("mu_idmovub")) = NTSCStr(aMovi(0)("mu_idmovub")) Then
                                lRiga = nDazi
                                Exit For
                            End If
                        Next

                        If lRiga = -1 Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 128819223124405381, "I dati inseriti non identificano una riga da collocare"))
                            ProssimaRichiestaColl("art", dttDati.Rows(0))
                            Exit Sub
                        Else

                            If grvMovi.FocusedRowHandle <> lRiga Then grvMovi.FocusedRowHandle = lRiga

                            ' Only when both location flags differ from "N" must the user type the
                            ' location; otherwise the row's own mu_ubicaza is confirmed
                            ' automatically.
                            If NTSCStr(dtrDati("gesubicdest")) <> "N" And _
                               NTSCStr(dtrDati("gesubicart")) <> "N" Then
                                pnUbicaz.Visible = True
                                pnUbicaz.Enabled = True
                                edUbic.Focus()
                            Else
                                pnUbicaz.Visible = True
                                pnUbicaz.Enabled = True
                                edUbic.Text = NTSCStr(grvMovi.GetDataRow(lRiga)("mu_ubicaza"))
                                ' The row is marked done and coloured light green before the
                                ' location is confirmed.
                                grvMovi.GetDataRow(lRiga)("xx_status") = "V"
                                grvMovi.GetDataRow(lRiga)("backcolor_row") = System.Drawing.Color.FromArgb(&HFF, &H88, &HFF, &H88).ToArgb

                                ' A blank location is replaced by twelve dashes so edUbic never
                                ' holds an empty text when Enter is simulated.
                                If edUbic.Text.Trim = "" Then
                                    edUbic.Text = "".PadLeft(12, "-"c)
                                End If
                                edUbic_KeyDown(Me, New KeyEventArgs(Keys.Enter))
                            End If


                        End If

                    End If

            End Select

        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' RejectChanges discards every uncommitted edit in dsMovi, including 'V' marks set during this
    ''' session, before the pick entry restarts at the item step.
    ''' </summary>
    Public Sub AnnullaPrel()

        Try

            dsMovi.RejectChanges()
            ProssimaRichiestaPrel("art", dttDati.Rows(0))

            MostraColonneEssenziali()

        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Same as AnnullaPrel, but restarts the placement chain instead of the pick chain.
    ''' </summary>
    Public Sub AnnullaColl()

        Try

            dsMovi.RejectChanges()
            ProssimaRichiestaColl("art", dttDati.Rows(0))

            MostraColonneEssenziali()

        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Sub ImpostaColoriGriglia()

        Try


        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Hides the optional columns, then shows each one only when at least one MOVUBIC row has a
    ''' non-zero or non-blank value in it; with no data source, no grid rows or no dataset the
    ''' columns are left as they are.
    ''' </summary>
    Public Sub MostraColonneEssenziali()

        Try

            If grMovi.DataSource Is Nothing Then Exit Sub

            If grvMovi.RowCount = 0 Then Exit Sub

            If dsMovi Is Nothing Then Exit Sub

            Dim dttTmp As DataTable
            Dim aRows() As DataRow

            mu_commecap.Visible = False
            xx_lottox.Visible = False
            mu_tctaglia.Visible = False
            mu_matric.Visible = False
            mu_fase.Visible = False
            mu_idpall.Visible = False

            dttTmp = dsMovi.Tables("MOVUBIC")

            aRows = dttTmp.Select("mu_commecap <> 0")
            If aRows.Length <> 0 Then mu_commecap.Visible = True

            ' xx_lottox is only tested against an empty string, whereas the serial, size and
            ' pallet columns also treat a single space as blank.
            aRows = dttTmp.Select("xx_lottox <> ''")
            If aRows.Length <> 0 Then xx_lottox.Visible = True

            aRows = dttTmp.Select("mu_matric <> '' AND mu_matric <> ' '")
            If aRows.Length <> 0 Then mu_matric.Visible = True

            aRows = dttTmp.Select("mu_tctaglia <> '' AND mu_tctaglia <> ' '")
            If aRows.Length <> 0 Then mu_tctaglia.Visible = True

            aRows = dttTmp.Select("mu_idpall <> '' AND mu_idpall <> ' '")
            If aRows.Length <> 0 Then mu_idpall.Visible = True

            aRows = dttTmp.Select("mu_fase <> 0")
            If aRows.Length <> 0 Then mu_fase.Visible = True


            dttTmp = Nothing

        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Sub SuonoErrore()

        Try
            ' Exceptions are swallowed; a missing sound file is not played (under Mono it ends the process).
            If System.IO.File.Exists(oApp.ChildImageDir & "\errore.wav") Then My.Computer.Audio.Play(oApp.ChildImageDir & "\errore.wav")
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Plays the success sound only if the file exists; any playback error is ignored.
    ''' </summary>
    Public Sub SuonoOk()

        Try
            If System.IO.File.Exists(oApp.ChildImageDir & "\ok.wav") Then My.Computer.Audio.Play(oApp.ChildImageDir & "\ok.wav")
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Reads the grid font size from the menu settings; 0 keeps the default fonts, and e.g. 14 sets
    ''' bold Tahoma 14 on rows and headers of all four grids.
    ''' </summary>
    Public Function CaratteriGrandi() As Boolean

        Try

            Dim nttDimCar As Integer = NTSCInt(oMenu.GetSettingBus("BSRMMENU", "OPZIONI", ".", "DimensioneFontGriglia", "0", ".", "0"))

            If nttDimCar = 0 Then Return True

            Me.grvApri.Appearance.Row.Font = New Font("Tahoma", nttDimCar, FontStyle.Bold)
            Me.grvMovi.Appearance.Row.Font = New Font("Tahoma", nttDimCar, FontStyle.Bold)
            Me.grvInfo.Appearance.Row.Font = New Font("Tahoma", nttDimCar, FontStyle.Bold)
            Me.grvAbba.Appearance.Row.Font = New Font("Tahoma", nttDimCar, FontStyle.Bold)

            Me.grvApri.Appearance.HeaderPanel.Font = New Font("Tahoma", nttDimCar, FontStyle.Bold)
            Me.grvMovi.Appearance.HeaderPanel.Font = New Font("Tahoma", nttDimCar, FontStyle.Bold)
            Me.grvInfo.Appearance.HeaderPanel.Font = New Font("Tahoma", nttDimCar, FontStyle.Bold)
            Me.grvAbba.Appearance.HeaderPanel.Font = New Font("Tahoma", nttDimCar, FontStyle.Bold)

            Return True

        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Function

    ''' <summary>
    ''' Prints the label for load unit strUdC of the current company, sending it to the last used
    ''' printer without asking for one.
    ''' </summary>
    Public Function StampaUdC(ByVal strUdC As String) As Boolean

        Try

            Dim lResult As Integer = 0
            Dim aParameters As Object

            Dim strSelect As String = ""

            strSelect = "{tpallet.codditt} = '" & DittaCorrente & "' AND {mpallet.mp_idpall} = '" & strUdC & "'"

            oMenu.ReportUseLastPrinter = True
            oMenu.ReportSetprinter = False

            aParameters = oMenu.ReportPEInit(oApp.Ditta, Me, "BNRMMOVI", "Reports1", " ", 0, 1, "BSRMSTUC.RPT", False, "Stampa etichette unità di carico", False)

            ' No report parameters means nothing is printed, yet True is still returned.
            If aParameters Is Nothing Then Return True

            ' aParameters is a two-dimensional array with one column per report job: row 0 holds
            ' the job handle and row 2 the formula that CrpeResolveFormula combines with
            ' strSelect.
            For nDazi As Integer = LBound(aParameters, 2) To UBound(aParameters, 2)
                lResult = oMenu.PESetSelectionFormula(NTSCInt(aParameters(0, nDazi)), CrpeResolveFormula(Me, NTSCStr(aParameters(2, nDazi)), strSelect))
                lResult = oMenu.ReportPEVai(NTSCInt(aParameters(0, nDazi)))
            Next

            oMenu.ReportSetprinter = True
            oMenu.ReportUseLastPrinter = False

            Return True

        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            oMenu.ReportSetprinter = True
            oMenu.ReportUseLastPrinter = False
        End Try

    End Function

    ''' <summary>
    ''' Returns True when lot checking is off or oCleMovi confirms the lot has enough stock; nFlcar
    ''' supplies the available quantity shown in the messages.
    ''' </summary>
    Public Function VerificaGiacenzaLotto(ByVal dtrRow As DataRow) As Boolean

        Try

            Dim nFlcar As Decimal = 0

            If oCleMovi.bControllaEsistenzaLotti = False Then
                Return True
            End If

            If oCleMovi.VerificaEsistenzaLotto(dtrRow, nFlcar) Then
                Return True
            Else
                ' Without a pick location the quantity is cleared and entry goes back to the
                ' quantity step; with a location only a message is shown, so the user can choose
                ' another location.
                If NTSCStr(dtrRow("mu_ubicazp")).Trim = "" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 130796230408825587, "Per il lotto riscontrato non sono presenti pezzi sufficienti per completare il prelievo (disp:|" & nFlcar.ToString(oApp.FormatQta) & "|)." & vbNewLine & "Ripetere l'inserimento della quantità."))
                    dtrRow("mu_quant") = 0
                    ProssimaRichiestaPrel("qta", dttDati.Rows(0))
                Else
                    oApp.MsgBoxErr(oApp.Tr(Me, 130796232530789774, "Il lotto riscontrato, nell'ubicazione |" & NTSCStr(dtrRow("mu_ubicazp")) & "| non ha pezzi sufficienti per completare il prelievo (disp:|" & nFlcar.ToString(oApp.FormatQta) & "|)." & vbNewLine & "Provare con un'altra ubicazione."))
                End If
                ' Both failure paths play the error sound and return False; an exception also ends
                ' in False, since no Return is reached.
                SuonoErrore()
                Return False
            End If


        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

End Class
