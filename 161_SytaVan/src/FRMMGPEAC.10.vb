' Handles three toolbar buttons on a child form: zoom opens a lookup for whichever edit field has
' focus, help raises F1, and exit saves before closing. The zoom handler fills one fresh parameter
' object from the first row of oClePeac.dttAnaz. It then runs one branch for the focused field:
' copy the field text into NTSZOOM.strIn, call ZoomStrIn with a zoom name, and write the returned
' code back only if it changed. A focused control with no branch gets the standard zoom, and any
' exception goes to GestError.
Imports SytaVan.CLN__STD

Partial Public Class FRMMGPEAC
    Inherits FRM__CHIL

    ''' <summary>
    ''' The focus checks run top to bottom and only the first focused field's branch runs. A new
    ''' CLE__PATB is built on each click, so settings made in one branch never carry into a later
    ''' click.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim oPeacPar As New CLE__PATB
        Dim strDescrizioneErrore As String

        Try
            ' Row 0 is read without a row-count check. If dttAnaz is empty, this line throws, the
            ' Catch below reports it, and no zoom opens for any field.
            oPeacPar.strCodPdc = oClePeac.dttAnaz.Rows(0).Item("tb_azcodpcon").ToString
            ' These two values are set before the focus test, so every branch, including the
            ' account lookups, passes the same code and year to its zoom.
            oPeacPar.nEscomp = NTSCInt(oClePeac.dttAnaz.Rows(0).Item("tb_escomp").ToString())

            ' Each field branch sets bVisGriglia to True and seeds NTSZOOM.strIn with the current
            ' text, so the lookup starts from what the user typed.
            If edTb_caurcft.Focused Then
                SetFastZoom(edTb_caurcft.Text, oPeacPar)
                oPeacPar.bVisGriglia = True
                NTSZOOM.strIn = edTb_caurcft.Text
                NTSZOOM.ZoomStrIn("ZOOMTABCAUC", DittaCorrente, oPeacPar)
                ' ZoomStrIn hands back its choice in the same shared NTSZOOM.strIn. Comparing it
                ' with the field avoids a needless write. For example, with text "AB", a return of
                ' "AB" leaves the field alone, while "CD" sets NTSTextDB to "CD".
                If NTSZOOM.strIn <> edTb_caurcft.Text Then
                    ' The control is cast to NTSTextBox to reach NTSTextDB, and the new code is
                    ' written through that property instead of Text.
                    CType(edTb_caurcft, NTSTextBox).NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edTb_caurcna.Focused Then
                SetFastZoom(edTb_caurcna.Text, oPeacPar)
                oPeacPar.bVisGriglia = True
                NTSZOOM.strIn = edTb_caurcna.Text
                NTSZOOM.ZoomStrIn("ZOOMTABCAUC", DittaCorrente, oPeacPar)
                If NTSZOOM.strIn <> edTb_caurcna.Text Then
                    CType(edTb_caurcna, NTSTextBox).NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edTb_caupag.Focused Then
                SetFastZoom(edTb_caupag.Text, oPeacPar)
                oPeacPar.bVisGriglia = True
                NTSZOOM.strIn = edTb_caupag.Text
                NTSZOOM.ZoomStrIn("ZOOMTABCAUC", DittaCorrente, oPeacPar)
                If NTSZOOM.strIn <> edTb_caupag.Text Then
                    CType(edTb_caupag, NTSTextBox).NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edTb_caustomac.Focused Then
                SetFastZoom(edTb_caustomac.Text, oPeacPar)
                oPeacPar.bVisGriglia = True
                NTSZOOM.strIn = edTb_caustomac.Text
                NTSZOOM.ZoomStrIn("ZOOMTABCAUC", DittaCorrente, oPeacPar)
                If NTSZOOM.strIn <> edTb_caustomac.Text Then
                    CType(edTb_caustomac, NTSTextBox).NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edTb_causcapro.Focused Then
                ' This field differs from the other cause fields in this handler: it uses the
                ' ZOOMTABCAUM lookup, while the others use ZOOMTABCAUC.
                SetFastZoom(edTb_causcapro.Text, oPeacPar)
                oPeacPar.bVisGriglia = True
                NTSZOOM.strIn = edTb_causcapro.Text
                NTSZOOM.ZoomStrIn("ZOOMTABCAUM", DittaCorrente, oPeacPar)
                If NTSZOOM.strIn <> edTb_causcapro.Text Then
                    CType(edTb_causcapro, NTSTextBox).NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edTb_caurcftcee.Focused Then
                ' The two fields ending in "cee" repeat the ZOOMTABCAUC pattern above with their
                ' own text.
                SetFastZoom(edTb_caurcftcee.Text, oPeacPar)
                oPeacPar.bVisGriglia = True
                NTSZOOM.strIn = edTb_caurcftcee.Text
                NTSZOOM.ZoomStrIn("ZOOMTABCAUC", DittaCorrente, oPeacPar)
                If NTSZOOM.strIn <> edTb_caurcftcee.Text Then
                    CType(edTb_caurcftcee, NTSTextBox).NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edTb_caurcnacee.Focused Then
                SetFastZoom(edTb_caurcnacee.Text, oPeacPar)
                oPeacPar.bVisGriglia = True
                NTSZOOM.strIn = edTb_caurcnacee.Text
                NTSZOOM.ZoomStrIn("ZOOMTABCAUC", DittaCorrente, oPeacPar)
                If NTSZOOM.strIn <> edTb_caurcnacee.Text Then
                    CType(edTb_caurcnacee, NTSTextBox).NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edTb_aconcauz.Focused Then
                ' In the account branches, NTSZOOM.strIn is seeded before the extra flags are set.
                ' That order has no effect, because ZoomStrIn reads them all only when it is
                ' called.
                SetFastZoom(edTb_aconcauz.Text, oPeacPar)
                NTSZOOM.strIn = edTb_aconcauz.Text
                oPeacPar.bVisGriglia = True
                ' strTipo "S" and bTipoProposto False are set only in the ZOOMANAGRAS branches.
                ' The cause-table lookups leave both at their defaults on the fresh object.
                oPeacPar.strTipo = "S"
                oPeacPar.bTipoProposto = False
                NTSZOOM.ZoomStrIn("ZOOMANAGRAS", DittaCorrente, oPeacPar)
                If NTSZOOM.strIn <> edTb_aconcauz.Text Then
                    CType(edTb_aconcauz, NTSTextBox).NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edTb_aconcas.Focused Then
                SetFastZoom(edTb_aconcas.Text, oPeacPar)
                NTSZOOM.strIn = edTb_aconcas.Text
                oPeacPar.bVisGriglia = True
                oPeacPar.strTipo = "S"
                oPeacPar.bTipoProposto = False
                NTSZOOM.ZoomStrIn("ZOOMANAGRAS", DittaCorrente, oPeacPar)
                If NTSZOOM.strIn <> edTb_aconcas.Text Then
                    CType(edTb_aconcas, NTSTextBox).NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edTb_aconabat.Focused Then
                SetFastZoom(edTb_aconabat.Text, oPeacPar)
                NTSZOOM.strIn = edTb_aconabat.Text
                oPeacPar.bVisGriglia = True
                oPeacPar.strTipo = "S"
                oPeacPar.bTipoProposto = False
                NTSZOOM.ZoomStrIn("ZOOMANAGRAS", DittaCorrente, oPeacPar)
                If NTSZOOM.strIn <> edTb_aconabat.Text Then
                    CType(edTb_aconabat, NTSTextBox).NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edTb_aconabpa.Focused Then
                SetFastZoom(edTb_aconabpa.Text, oPeacPar)
                NTSZOOM.strIn = edTb_aconabpa.Text
                oPeacPar.bVisGriglia = True
                oPeacPar.strTipo = "S"
                oPeacPar.bTipoProposto = False
                NTSZOOM.ZoomStrIn("ZOOMANAGRAS", DittaCorrente, oPeacPar)
                If NTSZOOM.strIn <> edTb_aconabpa.Text Then
                    CType(edTb_aconabpa, NTSTextBox).NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edTb_aconomag.Focused Then
                SetFastZoom(edTb_aconomag.Text, oPeacPar)
                NTSZOOM.strIn = edTb_aconomag.Text
                oPeacPar.bVisGriglia = True
                oPeacPar.strTipo = "S"
                oPeacPar.bTipoProposto = False
                NTSZOOM.ZoomStrIn("ZOOMANAGRAS", DittaCorrente, oPeacPar)
                If NTSZOOM.strIn <> edTb_aconomag.Text Then
                    CType(edTb_aconomag, NTSTextBox).NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edTb_aconribo.Focused Then
                SetFastZoom(edTb_aconribo.Text, oPeacPar)
                NTSZOOM.strIn = edTb_aconribo.Text
                oPeacPar.bVisGriglia = True
                oPeacPar.strTipo = "S"
                oPeacPar.bTipoProposto = False
                NTSZOOM.ZoomStrIn("ZOOMANAGRAS", DittaCorrente, oPeacPar)
                If NTSZOOM.strIn <> edTb_aconribo.Text Then
                    CType(edTb_aconribo, NTSTextBox).NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edTb_aconriin.Focused Then
                SetFastZoom(edTb_aconriin.Text, oPeacPar)
                NTSZOOM.strIn = edTb_aconriin.Text
                oPeacPar.bVisGriglia = True
                oPeacPar.strTipo = "S"
                oPeacPar.bTipoProposto = False
                NTSZOOM.ZoomStrIn("ZOOMANAGRAS", DittaCorrente, oPeacPar)
                If NTSZOOM.strIn <> edTb_aconriin.Text Then
                    CType(edTb_aconriin, NTSTextBox).NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edTb_aconriac.Focused Then
                SetFastZoom(edTb_aconriac.Text, oPeacPar)
                NTSZOOM.strIn = edTb_aconriac.Text
                oPeacPar.bVisGriglia = True
                oPeacPar.strTipo = "S"
                oPeacPar.bTipoProposto = False
                NTSZOOM.ZoomStrIn("ZOOMANAGRAS", DittaCorrente, oPeacPar)
                If NTSZOOM.strIn <> edTb_aconriac.Text Then
                    CType(edTb_aconriac, NTSTextBox).NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edTb_acontimba.Focused Then
                ' This is the last dedicated branch. Any field added to the form needs its own
                ' ElseIf here, or it falls through to the standard zoom.
                SetFastZoom(edTb_acontimba.Text, oPeacPar)
                NTSZOOM.strIn = edTb_acontimba.Text
                oPeacPar.bVisGriglia = True
                oPeacPar.strTipo = "S"
                oPeacPar.bTipoProposto = False
                NTSZOOM.ZoomStrIn("ZOOMANAGRAS", DittaCorrente, oPeacPar)
                If NTSZOOM.strIn <> edTb_acontimba.Text Then
                    CType(edTb_acontimba, NTSTextBox).NTSTextDB = NTSZOOM.strIn
                End If
            Else
                ' Used when no listed field has focus, for example a grid or a control without a
                ' dedicated lookup.
                NTSCallStandardZoom()
            End If

        Catch ex As Exception
            ' The handler reports the error through GestError and returns without rethrowing, so a
            ' failed lookup leaves the field text as it was.
            strDescrizioneErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' SendWait sends the F1 keystroke to the active window and waits until it is processed, so
        ' help runs through the form's usual F1 handling, not through separate code.
        SendKeys.SendWait("{F1}")
    End Sub


    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        ' The form closes only when Salva returns True. When Salva returns False, the form stays
        ' open with its data intact.
        If Salva() Then Me.Close()
    End Sub

End Class
