' Part of a form that closes out a sale: it settles the payment fields, change display,
' document-type code, confirm-button look and receipt-printing switch, working on the first row of
' oCleGsre.dttEt. Decisions and persistence go through oCleGsre (personalisation lookups via
' LeggiPers, document generation, state flags such as bNew, bNoModifica and strTipo), while these
' methods adjust controls to match. AggCodPaga and CalcolaResto both finish through
' VisualizzaUsaResto. AggiornaPulsanteGenera and AggiornaPulsanteGeneraReso pick the caption and
' hand it to their Configura counterparts. Every method routes exceptions to GestError, and the
' Boolean functions then return False by falling off their end.
Partial Public Class FRMRETOTA
    Inherits FRM__CHIL

    Public Overridable Sub edSerieDoc_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edSerieDoc.Validated
        Dim mySerie As String = ""

        Try
            ' The normalized series is written back only when it differs from what was typed, so a
            ' series that already passes TestSerieMaxLen leaves the box untouched.
            mySerie = TestSerieMaxLen(Me.edSerieDoc.Text, False)
            If mySerie <> Me.edSerieDoc.Text Then
                Me.edSerieDoc.Text = mySerie
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdSchedaTrasporto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSchedaTrasporto.Click
        Try
            ' When oCleGsre.CheckAperturaSchetrasp returns False, the click does nothing and the
            ' transport sheet is not opened.
            If oCleGsre.CheckAperturaSchetrasp = False Then Exit Sub
            ApriSchedaTrasp(False)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub GeneraDocumento()
        Try
            Me.Cursor = Cursors.WaitCursor

            'Controllo che non esista gia un documento
            If Not oCleGsre.bNoModifica AndAlso Not oCleGsre.bDocNonModificabile AndAlso Not oCleGsre.bNoAperturaCassa AndAlso Not oCleGsre.bInEvasioneDaFattFigurativa Then
                'Genero il documento
                If oCleGsre.strTipo = "C" Then
                    If Not oCleGsre.GeneraDocumento(False) Then
                        Exit Sub
                    End If
                Else
                    If Not oCleGsre.GeneraDocumento(True) Then
                        Exit Sub
                    End If
                End If
            End If

            ' bNuovaComanda is set before closing, and only on the paths that reach here; a failed
            ' generation returns without setting it.
            bNuovaComanda = True

            ' The form is disabled before Close so it takes no more input while it closes.
            Me.Enabled = False
            Me.Close()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shorthand for the overload with bNoCheckFocus False, so the focus guard stays active.
    ''' </summary>
    Public Overridable Function SaldaInAutomatico() As Boolean
        Try
            Return SaldaInAutomatico(False)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function SaldaInAutomatico(ByVal bNoCheckFocus As Boolean) As Boolean
        Dim dtbPers As New DataTable
        Dim arrArgs As ArrayList
        Dim objRet As Object

        Try
            objRet = Nothing
            arrArgs = New ArrayList(New Object() {bNoCheckFocus})
            ' A custom class can take over this method: if CheckInvokeCustomFunction reports it
            ' ran the override, its return value in objRet becomes the result and the standard
            ' logic below is skipped.
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod(), arrArgs, objRet) Then
                Return CBool(objRet)
            End If

            ' While the user is typing in either second-payment field, the amounts are left alone
            ' and True is returned, so the value being typed is not overwritten.
            If bNoCheckFocus = False AndAlso (Me.edEt_pagato2.Focused Or Me.edEt_pagato2v.Focused) Then
                Return True
            End If

            ' Runs only for a new document or strTipo "C", and only when the
            ' "RetailDefSaldaInAuto" personalisation value is set. It takes the change out of the
            ' second payment so the change is not paid back.
            If oCleGsre.bNew Or oCleGsre.strTipo = "C" Then
                If oCleGsre.LeggiPers("RetailDefSaldaInAuto", dtbPers) Then
                    If dtbPers.Rows(0).Item("val") Then
                        With oCleGsre.dttEt.Rows(0)
                            If NTSCInt(.Item("et_codpaga2")) Then
                                ' Example, same currency: et_pagato2 50 and et_resto 10 give
                                ' et_pagato2 40. Foreign currency with et_pagato2cambio 2: (50 -
                                ' 10) / 2 gives et_pagato2v 20, and et_pagato2 itself is not
                                ' written.
                                If NTSCInt(.Item("et_pagato2valu")) Then
                                    '2 valute diverse
                                    .Item("et_pagato2v") = (NTSCDec(.Item("et_pagato2")) - NTSCDec(.Item("et_resto"))) / NTSCDec(.Item("et_pagato2cambio"))
                                Else
                                    '2 pagamenti nella stessa valuta
                                    .Item("et_pagato2") = (NTSCDec(.Item("et_pagato2")) - NTSCDec(.Item("et_resto")))
                                End If
                            End If
                        End With
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function SetTipoBF() As Boolean
        Dim dtbPers As New DataTable

        Try
            ' With deposit blocks active, the deposit box is forced on and the document type is
            ' not touched.
            If oCleGsre.bBlocchiAcconto Then
                Me.ckAcconto.Checked = True
                Return True
            End If

            ' New documents and strTipo "C" get a default document type. Other documents only have
            ' the deposit box synced from their current type, in the Else branch further down.
            If oCleGsre.bNew Or oCleGsre.strTipo = "C" Then
                If Me.ckAcconto.Checked Then
                    ' A personalisation value of 0 means "no default", so a 0 never replaces the
                    ' current et_tipobf.
                    If oCleGsre.LeggiPers("RetailDefTipobfAcc", dtbPers) Then
                        If NTSCInt(dtbPers.Rows(0).Item("val")) <> NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_tipobf")) And NTSCInt(dtbPers.Rows(0).Item("val")) <> 0 Then
                            ' bNoMsgTpbf is raised only for the duration of the programmatic write
                            ' and cleared right after.
                            oCleGsre.bNoMsgTpbf = True
                            oCleGsre.dttEt.Rows(0).Item("et_tipobf") = NTSCInt(dtbPers.Rows(0).Item("val"))
                            oCleGsre.bNoMsgTpbf = False
                        End If
                    End If
                Else
                    ' A type resolved from the account and et_tipork takes precedence: a True
                    ' result returns at once and the per-type personalisation default is never
                    ' read.
                    If oCleGsre.SettaTipoBFFromContoETipoRk(NTSCStr(oCleGsre.dttEt.Rows(0).Item("et_tipork")), NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_conto"))) Then Return True
                    ' The personalisation key is built from et_tipork, e.g. et_tipork "B" reads
                    ' "RetailDefTipobfB".
                    If oCleGsre.LeggiPers("RetailDefTipobf" + NTSCStr(oCleGsre.dttEt.Rows(0).Item("et_tipork")), dtbPers) And NTSCInt(dtbPers.Rows(0).Item("val")) <> 0 Then
                        If NTSCInt(dtbPers.Rows(0).Item("val")) <> NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_tipobf")) Then
                            oCleGsre.bNoMsgTpbf = True
                            oCleGsre.dttEt.Rows(0).Item("et_tipobf") = NTSCInt(dtbPers.Rows(0).Item("val"))
                            oCleGsre.bNoMsgTpbf = False
                        End If
                    End If
                End If
            Else
                'Scelta bf
                If oCleGsre.LeggiPers("RetailDefTipobfAcc", dtbPers) Then
                    ' For an existing document, the deposit box is checked when its current type
                    ' equals the non-zero deposit default, so the box reflects a choice made
                    ' earlier.
                    If NTSCInt(dtbPers.Rows(0).Item("val")) = NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_tipobf")) And NTSCInt(dtbPers.Rows(0).Item("val")) <> 0 Then
                        Me.ckAcconto.Checked = True
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function AggCodPaga() As Boolean
        Try
            ' Types "Q" and "R" cannot take paid amounts: all three fields are disabled and
            ' zeroed, and only the button captions are refreshed.
            If NTSCStr(oCleGsre.dttEt.Rows(0).Item("et_tipork")) = "Q" Or NTSCStr(oCleGsre.dttEt.Rows(0).Item("et_tipork")) = "R" Then
                Me.edEt_pagato.Enabled = False
                Me.edEt_pagato2.Enabled = False
                Me.edEt_pagato2v.Enabled = False
                Me.edEt_pagato.NTSTextDB = "0"
                Me.edEt_pagato2.NTSTextDB = "0"
                Me.edEt_pagato2v.NTSTextDB = "0"

                If NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_codpaga")) = 0 Then
                    ' A payment code of 0 shows a prompt caption; otherwise the caption is the
                    ' payment description from xx_codpaga.
                    Me.cmdPaga1.Text = oApp.Tr(Me, 129594299233596998, "(Selezionare pagamento)")
                Else
                    Me.cmdPaga1.Text = NTSCStr(oCleGsre.dttEt.Rows(0).Item("xx_codpaga"))
                End If

                If NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_codpaga2")) = 0 Then
                    Me.cmdPaga2.Text = oApp.Tr(Me, 129594299244064408, "(Selezionare pagamento)" & ControlChars.NewLine & "solo monorata")
                Else
                    If NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_pagato2valu")) = 0 Then
                        Me.cmdPaga2.Text = NTSCStr(oCleGsre.dttEt.Rows(0).Item("xx_codpaga2"))
                    Else
                        ' A second payment in another currency appends that currency's description
                        ' in parentheses on a new line of the button.
                        Me.cmdPaga2.Text = NTSCStr(oCleGsre.dttEt.Rows(0).Item("xx_codpaga2")) & ControlChars.NewLine & "(" & NTSCStr(oCleGsre.dttEt.Rows(0).Item("xx_pagato2valu")) & ")"
                    End If
                End If
            Else
                If NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_codpaga")) = 0 Then
                    Me.cmdPaga1.Text = oApp.Tr(Me, 129412818533214999, "(Selezionare pagamento)")
                    Me.edEt_pagato.Enabled = False
                Else
                    Me.cmdPaga1.Text = NTSCStr(oCleGsre.dttEt.Rows(0).Item("xx_codpaga"))
                    ' When oCleGsre.bPaga1Riba is set, the first amount is not editable and is
                    ' derived instead: e.g. xx_dapagare 100 and et_pagato2 30 give et_pagato 70. A
                    ' result of 0 or less leaves et_pagato as it was.
                    If oCleGsre.bPaga1Riba Then
                        Me.edEt_pagato.Enabled = False
                        If NTSCDec(oCleGsre.dttEt.Rows(0).Item("xx_dapagare")) - NTSCDec(oCleGsre.dttEt.Rows(0).Item("et_pagato2")) > 0 Then
                            oCleGsre.dttEt.Rows(0).Item("et_pagato") = NTSCDec(oCleGsre.dttEt.Rows(0).Item("xx_dapagare")) - NTSCDec(oCleGsre.dttEt.Rows(0).Item("et_pagato2"))
                        End If
                    Else
                        GctlSetVisEnab(Me.edEt_pagato, False)
                    End If

                End If

                If NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_codpaga2")) = 0 Then
                    Me.cmdPaga2.Text = oApp.Tr(Me, 129412819406715174, "(Selezionare pagamento)" & ControlChars.NewLine & "solo monorata")
                    Me.edEt_pagato2.Enabled = False
                Else
                    ' Same-currency second payment: edEt_pagato2 gets focus and goes back to its
                    ' stored geometry in lPagato2Left/lPagato2Width, and the foreign-amount field
                    ' is hidden.
                    If NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_pagato2valu")) = 0 Then
                        Me.cmdPaga2.Text = NTSCStr(oCleGsre.dttEt.Rows(0).Item("xx_codpaga2"))
                        GctlSetVisEnab(Me.edEt_pagato2, False)
                        Me.edEt_pagato2.Focus()
                        Me.edEt_pagato2v.Visible = False
                        Me.edEt_pagato2.Left = Me.lPagato2Left
                        Me.edEt_pagato2.Width = Me.lPagato2Width
                    Else
                        Me.cmdPaga2.Text = NTSCStr(oCleGsre.dttEt.Rows(0).Item("xx_codpaga2")) & ControlChars.NewLine & "(" & NTSCStr(oCleGsre.dttEt.Rows(0).Item("xx_pagato2valu")) & ")"
                        ' Foreign-currency second payment: input moves to edEt_pagato2v, and
                        ' edEt_pagato2 shifts right by 75 and narrows by 76 to make room. For
                        ' example, a stored width of 200 becomes 124. The stored geometry is what
                        ' allows the other branch to undo this shift.
                        Me.edEt_pagato2.Enabled = False
                        GctlSetVisEnab(Me.edEt_pagato2v, True)
                        Me.edEt_pagato2v.Focus()
                        Me.edEt_pagato2.Left = Me.lPagato2Left + 75
                        Me.edEt_pagato2.Width = Me.lPagato2Width - 76
                    End If
                End If
            End If

            ' Called on every branch so the change-reuse display follows the new payment setup.
            VisualizzaUsaResto()

            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function CalcolaResto() As Boolean
        Try
            ' A negative et_resto means money is still owed: its absolute value is shown under the
            ' strRimanenza label in crimson, e.g. -5 shows 5. Zero or more shows as change in
            ' gold.
            If NTSCDec(oCleGsre.dttEt.Rows(0).Item("et_resto")) < 0 Then
                Me.lbResto.Text = strRimanenza
                Me.edEt_resto.Text = (-NTSCDec(oCleGsre.dttEt.Rows(0).Item("et_resto"))).ToString
                Me.edEt_resto.BackColor = Color.Crimson
            Else
                Me.edEt_resto.Text = NTSCDec(oCleGsre.dttEt.Rows(0).Item("et_resto")).ToString
                Me.lbResto.Text = strResto
                Me.edEt_resto.BackColor = Color.Gold
            End If
            ' The change box is refreshed at once so the new value and colour show before the work
            ' that follows.
            Me.edEt_resto.Refresh()

            VisualizzaUsaResto()

            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function


    Public Overridable Function AggiornaPulsanteGenera() As Boolean
        Try
            Try
                ' If any lock flag is raised, the button only closes without saving and gets the
                ' non-save icon. Otherwise it reads "Genera" for strTipo "C" and "Aggiorna" for
                ' any other type.
                If oCleGsre.bDocNonModificabile OrElse oCleGsre.bNoAperturaCassa OrElse oCleGsre.bBloccoDocumentoInChiusura OrElse oCleGsre.bNoModifica OrElse oCleGsre.bInEvasioneDaFattFigurativa Then
                    ConfiguraPulsanteGenera(oApp.Tr(Me, 129956516363043068, "Chiudi senza salvare"), False)
                Else
                    If oCleGsre.strTipo = "C" Then
                        ConfiguraPulsanteGenera(oApp.Tr(Me, 129430134173584287, "Genera"), True)
                    Else
                        ConfiguraPulsanteGenera(oApp.Tr(Me, 129774201961128789, "Aggiorna"), True)
                    End If
                End If
                Return True
            Catch ex As Exception
                GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            End Try
        Finally
            ' The Finally runs even after Return True or a caught error, so ImageText always ends
            ' up matching the caption that was actually set.
            Me.cmdConferma.ImageText = Me.cmdConferma.Text
        End Try
    End Function

    Public Overridable Sub ConfiguraPulsanteGenera(ByVal strTestoConferma As String, _
                                              ByVal bIconaSalva As Boolean)
        Dim strIcon As String

        Try
            ' Icon priority: receipt printing wins, then document-plus-screen, then document only,
            ' and last the save or restore icon chosen by bIconaSalva.
            If Me.ckPrnScontrino.Checked Then
                strIcon = "\doc.gif"
            Else
                If Me.ckPrnDoc.Checked And Me.ckPrnScreen.Checked Then
                    strIcon = "\Prnscreen.gif"
                ElseIf Me.ckPrnDoc.Checked Then
                    strIcon = "\Print.gif"
                Else
                    If bIconaSalva Then
                        strIcon = "\saveexit.gif"
                    Else
                        strIcon = "\restore.gif"
                    End If
                End If
            End If
            ' The icon file name starts with a backslash and is appended to oApp.ChildImageDir;
            ' GetFullPath then turns the result into an absolute path.
            Me.cmdConferma.Image = System.Drawing.Image.FromFile(IO.Path.GetFullPath(oApp.ChildImageDir & strIcon))

            ' The caption is set after the image; a failed image load skips it and goes to
            ' GestError.
            Me.cmdConferma.Text = strTestoConferma
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same logic as AggiornaPulsanteGenera, but for the return-document button, using its own
    ''' translation ids.
    ''' </summary>
    Public Overridable Function AggiornaPulsanteGeneraReso() As Boolean
        Try
            Try
                If oCleGsre.bDocNonModificabile OrElse oCleGsre.bNoAperturaCassa OrElse oCleGsre.bBloccoDocumentoInChiusura OrElse oCleGsre.bNoModifica OrElse oCleGsre.bInEvasioneDaFattFigurativa Then
                    ConfiguraPulsanteGeneraReso(oApp.Tr(Me, 130831577911042835, "Chiudi senza salvare"), False)
                Else
                    If oCleGsre.strTipo = "C" Then
                        ConfiguraPulsanteGeneraReso(oApp.Tr(Me, 130831577939192507, "Genera"), True)
                    Else
                        ConfiguraPulsanteGeneraReso(oApp.Tr(Me, 130831577957751965, "Aggiorna"), True)
                    End If
                End If
                Return True
            Catch ex As Exception
                GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            End Try
        Finally
            Me.cmdGeneraReso.ImageText = Me.cmdGeneraReso.Text
        End Try
    End Function

    Public Overridable Sub ConfiguraPulsanteGeneraReso(ByVal strTestoConferma As String, _
                                                  ByVal bIconaSalva As Boolean)
        Dim strIcon As String

        Try
            ' The same icon priority as ConfiguraPulsanteGenera, read from the return-specific
            ' print check boxes.
            If Me.ckPrnScontrinoReso.Checked Then
                strIcon = "\doc.gif"
            Else
                If Me.ckPrnDocReso.Checked And Me.ckPrnScreenReso.Checked Then
                    strIcon = "\Prnscreen.gif"
                ElseIf Me.ckPrnDocReso.Checked Then
                    strIcon = "\Print.gif"
                Else
                    If bIconaSalva Then
                        strIcon = "\saveexit.gif"
                    Else
                        strIcon = "\restore.gif"
                    End If
                End If
            End If
            Me.cmdGeneraReso.Image = System.Drawing.Image.FromFile(IO.Path.GetFullPath(oApp.ChildImageDir & strIcon))

            Me.cmdGeneraReso.Text = strTestoConferma
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub VerificaAttivazioneScontrino()
        Dim dttPv As DataTable = Nothing
        Dim strTipork As String

        Try
            strTipork = NTSCStr(Me.oCleGsre.dttEt.Rows(0).Item("et_tipork"))

            ' A non-"C" document whose receipt oCleGsre reports as already printed always has
            ' receipt printing turned off, whatever its type.
            If Me.oCleGsre.strTipo <> "C" AndAlso Me.oCleGsre.CheckScontrinoStampato(dttPv) Then
                Call Me.DisattivaScontrino()
                Exit Sub
            End If

            ' Type "N" depends only on oCleGsre.RegistratoreAccreditiAbilitati. Every other type
            ' is enabled when its code appears anywhere in strTipoRkStampaScontrino, e.g. "B" is
            ' found in "ABC" at index 1.
            If strTipork = "N" Then
                If Me.oCleGsre.RegistratoreAccreditiAbilitati Then
                    Me.AttivaScontrino()
                Else
                    Me.DisattivaScontrino()
                End If
            Else
                If Me.oCleGsre.strTipoRkStampaScontrino.IndexOf(strTipork) > -1 Then
                    Me.AttivaScontrino()
                Else
                    Me.DisattivaScontrino()
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
