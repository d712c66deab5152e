' Form-side methods of a document entry form that keep its controls in step with the business
' object oCleBoll. They read the header row at dcBoll.Position and colour the ABI/CAB bank fields
' after a lookup through oMenu.ValCodiceDb. They open child forms through oMenu.RunChild, passing
' a CLE__CLDP object both ways and copying its results back into oCleBoll. Button handlers forward
' contract, promotion and gift actions to oCleBoll, and RicalcoloPromozioni decides whether
' promotions must be reapplied before going on. Each method catches its exceptions and hands them
' to GestError with the form and the application's error info and log file.
Imports SytaVan.CLN__STD

Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL

    ' Oggetto collezione dei documenti

    ' Oggetti bind source utilizzati per la gestione del bind dei controlli

#Region " Metodi "

    ' **********************************************************
    '   ColoraCampoAbiCab
    ' **********************************************************
    Overridable Sub ColoraCampoAbiCab()
        ' The same table receives the result of both the ABI lookup and the CAB lookup, and each
        ' check reads its first row right after its own lookup.
        Dim dtbAppo As New Data.DataTable
        Dim iAbi As Integer
        Dim iCab As Integer
        Dim cErrore As String

        Try
            ' Leggo codice abi e cab inseriti nella fattura
            iAbi = NTSCInt(oCleBoll.dttET.Rows(dcBoll.Position)!et_abi)
            iCab = NTSCInt(oCleBoll.dttET.Rows(dcBoll.Position)!et_cab)

            ' Controlli sul codice ABI se non è vuoto
            If iAbi = 0 Then
                edEt_abi.BackColor = Color.Transparent
                edEt_banc1.BackColor = Color.Transparent
            Else
                ' NOTA: Viene letto il blocco relativo all'ABI, sul codice ABI non contano i DateFrom e DateTo
                oMenu.ValCodiceDb(iAbi.ToString, DittaCorrente, "ABI", "N", "", dtbAppo, "", "", "")
                ' The code field and its bank field are marked Salmon together when the lookup
                ' returns no row or the row's abiabichk flag is 1; for example, an ABI with no
                ' matching row turns both fields Salmon.
                If dtbAppo.Rows.Count = 0 OrElse NTSCInt(dtbAppo.Rows(0).Item("abiabichk")) = 1 Then
                    edEt_abi.BackColor = Color.Salmon
                    edEt_banc1.BackColor = Color.Salmon
                Else
                    edEt_abi.BackColor = Color.Transparent
                    edEt_banc1.BackColor = Color.Transparent
                End If
            End If

            ' Controlli sul codice CAB se non è vuoto
            If iCab = 0 Then
                edEt_cab.BackColor = Color.Transparent
                edEt_banc2.BackColor = Color.Transparent
            Else
                ' NOTA: Viene letto il blocco relativo al CAB, sul codice CAB non contano i DateFrom e DateTo
                oMenu.ValCodiceDb(iCab.ToString, DittaCorrente, "CAB", "N", "", dtbAppo, iAbi.ToString, "", "")
                If dtbAppo.Rows.Count = 0 OrElse NTSCInt(dtbAppo.Rows(0).Item("abcabichk")) = 1 Then
                    edEt_cab.BackColor = Color.Salmon
                    edEt_banc2.BackColor = Color.Salmon
                Else
                    edEt_cab.BackColor = Color.Transparent
                    edEt_banc2.BackColor = Color.Transparent
                End If
            End If

        Catch ex As Exception
            cErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Mid is 1-based, so the first ten characters of strCodartf are dropped: "ABCDEFGHIJKLM"
    ''' passes "KLM", and a code of ten characters or fewer passes an empty string.
    ''' </summary>
    Overridable Sub SelezionaCatalogoFornitori(ByVal strCodartf As String)
        Dim lppCald As CLE__CLDP = Nothing
        Dim cErrore As String
        Try
            lppCald = New CLE__CLDP
            lppCald.Ditta = DittaCorrente
            lppCald.strPar1 = Mid(strCodartf, 11)

            oMenu.RunChild("SytaVan", "FRMMGCACL", "", DittaCorrente, "", "BNMGDOCU", lppCald, "", True, True)

            ' The results are read back only after RunChild returns, so the child form must have
            ' filled bPar1, dPar1 and dPar2 by then; the two numbers are cast to integers.
            oCleBoll.bCaclAnnullato = lppCald.bPar1
            oCleBoll.lCaclForn = NTSCInt(lppCald.dPar1)
            oCleBoll.nCaclCodmarc = NTSCInt(lppCald.dPar2)
        Catch ex As Exception
            cErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Overridable Sub RipristinaInterfaccia()
        Try
            ' After the state reset, the document number is zeroed and selected so the user can
            ' type a new number straight away.
            SetStato(0, False)
            edNumDoc.TextInt = 0
            edNumDoc.SelectAll()
        Catch ex As Exception
            Dim cErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Overridable Sub cmdCaricaContratti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCaricaContratti.Click
        Try
            oCleBoll.CaricaContrattiCliente()
        Catch ex As Exception
            Dim cErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Overridable Sub CaricaGrigliaPromozioni()
        Try
            ' A new BindingSource is built on each call, so calling this again rebinds the grid to
            ' whatever table dttPromozioni holds at that moment.
            dcPromozioni = New BindingSource
            dcPromozioni.DataSource = oCleBoll.dttPromozioni
            grPromo.DataSource = dcPromozioni
        Catch ex As Exception
            Dim cErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Overridable Sub cmdAnnullaPromo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnullaPromo.Click
        Try
            ' The wait cursor is restored in Finally, so it comes back even when applying or
            ' cancelling promotions throws.
            Cursor = Cursors.WaitCursor
            oCleBoll.AnnullaPromozioni()
        Catch ex As Exception
            Dim cErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Overridable Sub cmdApplicaPromo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApplicaPromo.Click
        Try
            Cursor = Cursors.WaitCursor
            oCleBoll.ApplicaPromozioni()
        Catch ex As Exception
            Dim cErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Overridable Sub cmdCancContratto1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancContratto1.Click
        Try
            ' The first contract slot is identified by an empty suffix, and the other five buttons
            ' pass "2" to "6".
            oCleBoll.CancellaContratto("")
        Catch ex As Exception
            Dim cErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Overridable Sub cmdCancContratto2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancContratto2.Click
        Try
            oCleBoll.CancellaContratto("2")
        Catch ex As Exception
            Dim cErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Overridable Sub cmdCancContratto3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancContratto3.Click
        Try
            oCleBoll.CancellaContratto("3")
        Catch ex As Exception
            Dim cErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Overridable Sub cmdCancContratto4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancContratto4.Click
        Try
            oCleBoll.CancellaContratto("4")
        Catch ex As Exception
            Dim cErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Overridable Sub cmdCancContratto5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancContratto5.Click
        Try
            oCleBoll.CancellaContratto("5")
        Catch ex As Exception
            Dim cErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Overridable Sub cmdCancContratto6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancContratto6.Click
        Try
            oCleBoll.CancellaContratto("6")
        Catch ex As Exception
            Dim cErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Overridable Sub MostraPropostaOmaggi()
        Dim lppCald As CLE__CLDP
        Dim cErrore As String

        Try
            lppCald = New CLE__CLDP
            ' The gift table is handed to the proposal form, and gift articles are added only when
            ' that form sets bPar1 to True on return.
            lppCald.ctlPar1 = oCleBoll.dttOmaggi
            oMenu.RunChild("SytaVan", "FRMMGOMGP", "", DittaCorrente, "", "BNMGDOCU", lppCald, "", True, True)

            If lppCald.bPar1 Then
                oCleBoll.AggiungiArticoliOmaggio()
            End If

        Catch ex As Exception
            cErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when the user cancels, and True in every other handled case, including the No
    ''' answer. If an exception is caught, the function reaches its end without a Return and so
    ''' yields False.
    ''' </summary>
    Overridable Function RicalcoloPromozioni() As Boolean
        Dim cNote As String = ""
        Try
            ' Nothing is checked when there are no promotions or dttEC has no rows.
            If oCleBoll.dttPromozioni Is Nothing OrElse oCleBoll.dttPromozioni.Rows.Count = 0 OrElse oCleBoll.dttEC.Rows.Count = 0 Then
                Return True
            ElseIf oCleBoll.bSalvaNuovoDocApplicaPromo Then
                oCleBoll.ApplicaPromozioni()
            Else
                ' The first question is asked only when every promotion row has backcolor_row
                ' equal to -1; for example, 3 rows of which 3 match.
                If oCleBoll.dttPromozioni.Select("backcolor_row = -1").Length() = oCleBoll.dttPromozioni.Rows.Count Then
                    cNote = oApp.Tr(Me, 130602744612769343, "Non sono state applicate le promozioni associate ai contratti presenti." & vbNewLine & "Procedere ora l'applicazione delle promozioni?")
                ElseIf oCleBoll.dttPromozioni.Select("backcolor_row = " & System.Drawing.Color.MistyRose.ToArgb).Length > 0 Then
                    cNote = oApp.Tr(Me, 130602744700534334, "Sono state apportate delle modifiche al documento dopo aver calcolato le promozioni." & vbNewLine & "Procedere con il ricalcolo delle promozioni?" & vbNewLine & "NOTA: Eventuali rettifiche alle righe generate da una promozione saranno perse.")
                Else
                    ' No row fits either case, so there is nothing to ask and the caller may go
                    ' on.
                    Return True
                End If

                ' Yes applies the promotions, Cancel stops the caller, and No falls through to
                ' True, leaving the promotions as they are.
                Select Case oApp.MsgBoxInfoYesNoCancel_DefYes(cNote)
                    Case DialogResult.Cancel
                        Return False
                    Case DialogResult.Yes
                        oCleBoll.ApplicaPromozioni()
                End Select
            End If

            Return True

        Catch ex As Exception
            Dim cErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

#End Region

End Class
