' Handles three toolbar buttons of the FRMMGPEAC_F form: a zoom button that opens a lookup for
' whichever edit field has focus and copies the chosen code back into it, a button that sends the
' F1 key, and an exit button that closes the form only after Salva reports success. The zoom
' handler fills one CLE__PATB parameter object from the first row of oClePeac.dttAnaz. It then
' walks a fixed chain of Focused checks, and the first focused field decides which zoom runs. Six
' fields use the "ZOOMTABCAUC" zoom and nine use "ZOOMANAGRAS" with extra filter settings. Any
' other focus falls through to NTSCallStandardZoom.
Imports SytaVan.CLN__STD
Imports SytaVan.CLDB__MNGMNT

Partial Public Class FRMMGPEAC_F
	Inherits FRM__CHIL


#Region " Controlli"
#End Region

#Region " Toolbar "

	''' <summary>
	''' Each branch follows the same steps: hand the field text to SetFastZoom, set the grid flag,
	''' load NTSZOOM.strIn with the field text, open the zoom, then read strIn back as the result.
	''' NTSZOOM is shared, so strIn is both the input and the output of ZoomStrIn and must be set
	''' right before each call. To add a field, copy a branch and insert it before the final Else so
	''' that it runs ahead of the standard zoom fallback.
	''' </summary>
	Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        ' A new parameter object is built on every click, so strTipo and bTipoProposto set by an
        ' account branch on an earlier click do not carry over into a later cause lookup.
        Dim oParamPATB As New CLE__PATB
        Try

            '---costruisco la chiave che mi serve per effetuare la query in zoom
            oParamPATB.strCodPdc = oClePeac.dttAnaz.Rows(0).Item("tb_azcodpcon").ToString
            ' The text of tb_escomp is turned into an integer by NTSCInt before it is stored in
            ' nEscomp.
            oParamPATB.nEscomp = NTSCInt(oClePeac.dttAnaz.Rows(0).Item("tb_escomp").ToString)

            ' Only one control can hold focus at a time, so at most one branch of the chain runs.
            ' The order of the checks only sets how far the chain walks before it finds the
            ' focused field.
            If edTb_caurcft.Focused = True Then
                ' SetFastZoom gets the current text before the zoom opens, together with the same
                ' parameter object that ZoomStrIn receives next.
                SetFastZoom(edTb_caurcft.Text, oParamPATB)
                oParamPATB.bVisGriglia = True
                ' strIn must match the field text here, because the comparison after the zoom
                ' treats any difference as a new selection.
                NTSZOOM.strIn = edTb_caurcft.Text
                NTSZOOM.ZoomStrIn("ZOOMTABCAUC", DittaCorrente, oParamPATB)
                ' The field is written only when the returned code differs. For example, text "A1"
                ' with the user picking "B2" stores "B2" through NTSTextDB. If the user leaves
                ' "A1", the field is not touched.
                If NTSZOOM.strIn <> edTb_caurcft.Text Then
                    edTb_caurcft.NTSTextDB = NTSZOOM.strIn
                End If
            Else
                ' This and the next four checks repeat the cause-field pattern above with the same
                ' "ZOOMTABCAUC" zoom, each for its own edit field.
                If edTb_caurcna.Focused = True Then
                    SetFastZoom(edTb_caurcna.Text, oParamPATB)
                    oParamPATB.bVisGriglia = True
                    NTSZOOM.strIn = edTb_caurcna.Text
                    NTSZOOM.ZoomStrIn("ZOOMTABCAUC", DittaCorrente, oParamPATB)
                    If NTSZOOM.strIn <> edTb_caurcna.Text Then
                        edTb_caurcna.NTSTextDB = NTSZOOM.strIn
                    End If
                Else
                    If edTb_caupag.Focused = True Then
                        SetFastZoom(edTb_caupag.Text, oParamPATB)
                        oParamPATB.bVisGriglia = True
                        NTSZOOM.strIn = edTb_caupag.Text
                        NTSZOOM.ZoomStrIn("ZOOMTABCAUC", DittaCorrente, oParamPATB)
                        If NTSZOOM.strIn <> edTb_caupag.Text Then
                            edTb_caupag.NTSTextDB = NTSZOOM.strIn
                        End If
                    Else
                        If edTb_caustomac.Focused = True Then
                            SetFastZoom(edTb_caustomac.Text, oParamPATB)
                            oParamPATB.bVisGriglia = True
                            NTSZOOM.strIn = edTb_caustomac.Text
                            NTSZOOM.ZoomStrIn("ZOOMTABCAUC", DittaCorrente, oParamPATB)
                            If NTSZOOM.strIn <> edTb_caustomac.Text Then
                                edTb_caustomac.NTSTextDB = NTSZOOM.strIn
                            End If
                        Else
                            ' The two fields ending in "cee" use the same zoom and the same
                            ' parameters as the first four. Only the target control differs.
                            If edTb_caurcftcee.Focused = True Then
                                SetFastZoom(edTb_caurcftcee.Text, oParamPATB)
                                oParamPATB.bVisGriglia = True
                                NTSZOOM.strIn = edTb_caurcftcee.Text
                                NTSZOOM.ZoomStrIn("ZOOMTABCAUC", DittaCorrente, oParamPATB)
                                If NTSZOOM.strIn <> edTb_caurcftcee.Text Then
                                    edTb_caurcftcee.NTSTextDB = NTSZOOM.strIn
                                End If
                            Else
                                If edTb_caurcnacee.Focused = True Then
                                    SetFastZoom(edTb_caurcnacee.Text, oParamPATB)
                                    oParamPATB.bVisGriglia = True
                                    NTSZOOM.strIn = edTb_caurcnacee.Text
                                    NTSZOOM.ZoomStrIn("ZOOMTABCAUC", DittaCorrente, oParamPATB)
                                    If NTSZOOM.strIn <> edTb_caurcnacee.Text Then
                                        edTb_caurcnacee.NTSTextDB = NTSZOOM.strIn
                                    End If
                                Else
                                    ' Account fields switch to the "ZOOMANAGRAS" zoom and also set
                                    ' strTipo to "S" and bTipoProposto to False. These settings
                                    ' are assigned after strIn, which makes no difference because
                                    ' the parameter object is read only when ZoomStrIn runs.
                                    If edTb_aconcauz.Focused = True Then
                                        SetFastZoom(edTb_aconcauz.Text, oParamPATB)
                                        NTSZOOM.strIn = edTb_aconcauz.Text
                                        oParamPATB.bVisGriglia = True
                                        oParamPATB.strTipo = "S"
                                        oParamPATB.bTipoProposto = False
                                        ' The result is read back from NTSZOOM.strIn in the same
                                        ' way as in the cause branches.
                                        NTSZOOM.ZoomStrIn("ZOOMANAGRAS", DittaCorrente, oParamPATB)
                                        If NTSZOOM.strIn <> edTb_aconcauz.Text Then
                                            edTb_aconcauz.NTSTextDB = NTSZOOM.strIn
                                        End If
                                    Else
                                        ' This branch and the ones below it, down to
                                        ' edTb_acontimba, copy the account-field pattern exactly
                                        ' and change only the edit control being read and written.
                                        If edTb_aconcas.Focused = True Then
                                            SetFastZoom(edTb_aconcas.Text, oParamPATB)
                                            NTSZOOM.strIn = edTb_aconcas.Text
                                            oParamPATB.bVisGriglia = True
                                            oParamPATB.strTipo = "S"
                                            oParamPATB.bTipoProposto = False
                                            NTSZOOM.ZoomStrIn("ZOOMANAGRAS", DittaCorrente, oParamPATB)
                                            If NTSZOOM.strIn <> edTb_aconcas.Text Then
                                                edTb_aconcas.NTSTextDB = NTSZOOM.strIn
                                            End If
                                        Else
                                            If edTb_aconabat.Focused = True Then
                                                SetFastZoom(edTb_aconabat.Text, oParamPATB)
                                                NTSZOOM.strIn = edTb_aconabat.Text
                                                oParamPATB.bVisGriglia = True
                                                oParamPATB.strTipo = "S"
                                                oParamPATB.bTipoProposto = False
                                                NTSZOOM.ZoomStrIn("ZOOMANAGRAS", DittaCorrente, oParamPATB)
                                                If NTSZOOM.strIn <> edTb_aconabat.Text Then
                                                    edTb_aconabat.NTSTextDB = NTSZOOM.strIn
                                                End If
                                            Else
                                                If edTb_aconabpa.Focused = True Then
                                                    SetFastZoom(edTb_aconabpa.Text, oParamPATB)
                                                    NTSZOOM.strIn = edTb_aconabpa.Text
                                                    oParamPATB.bVisGriglia = True
                                                    oParamPATB.strTipo = "S"
                                                    oParamPATB.bTipoProposto = False
                                                    NTSZOOM.ZoomStrIn("ZOOMANAGRAS", DittaCorrente, oParamPATB)
                                                    If NTSZOOM.strIn <> edTb_aconabpa.Text Then
                                                        edTb_aconabpa.NTSTextDB = NTSZOOM.strIn
                                                    End If
                                                Else
                                                    ' The values "S" and False are written into the
                                                    ' parameter object again in each account branch.
                                                    ' Because only one branch runs per click, each
                                                    ' branch has to set its own values.
                                                    If edTb_aconomag.Focused = True Then
                                                        SetFastZoom(edTb_aconomag.Text, oParamPATB)
                                                        NTSZOOM.strIn = edTb_aconomag.Text
                                                        oParamPATB.bVisGriglia = True
                                                        oParamPATB.strTipo = "S"
                                                        oParamPATB.bTipoProposto = False
                                                        NTSZOOM.ZoomStrIn("ZOOMANAGRAS", DittaCorrente, oParamPATB)
                                                        If NTSZOOM.strIn <> edTb_aconomag.Text Then
                                                            edTb_aconomag.NTSTextDB = NTSZOOM.strIn
                                                        End If
                                                    Else
                                                        If edTb_aconribo.Focused = True Then
                                                            SetFastZoom(edTb_aconribo.Text, oParamPATB)
                                                            NTSZOOM.strIn = edTb_aconribo.Text
                                                            oParamPATB.bVisGriglia = True
                                                            oParamPATB.strTipo = "S"
                                                            oParamPATB.bTipoProposto = False
                                                            NTSZOOM.ZoomStrIn("ZOOMANAGRAS", DittaCorrente, oParamPATB)
                                                            If NTSZOOM.strIn <> edTb_aconribo.Text Then
                                                                edTb_aconribo.NTSTextDB = NTSZOOM.strIn
                                                            End If
                                                        Else
                                                            If edTb_aconriin.Focused = True Then
                                                                SetFastZoom(edTb_aconriin.Text, oParamPATB)
                                                                NTSZOOM.strIn = edTb_aconriin.Text
                                                                oParamPATB.bVisGriglia = True
                                                                oParamPATB.strTipo = "S"
                                                                oParamPATB.bTipoProposto = False
                                                                NTSZOOM.ZoomStrIn("ZOOMANAGRAS", DittaCorrente, oParamPATB)
                                                                If NTSZOOM.strIn <> edTb_aconriin.Text Then
                                                                    edTb_aconriin.NTSTextDB = NTSZOOM.strIn
                                                                End If
                                                            Else
                                                                If edTb_aconriac.Focused = True Then
                                                                    SetFastZoom(edTb_aconriac.Text, oParamPATB)
                                                                    NTSZOOM.strIn = edTb_aconriac.Text
                                                                    oParamPATB.bVisGriglia = True
                                                                    oParamPATB.strTipo = "S"
                                                                    oParamPATB.bTipoProposto = False
                                                                    NTSZOOM.ZoomStrIn("ZOOMANAGRAS", DittaCorrente, oParamPATB)
                                                                    If NTSZOOM.strIn <> edTb_aconriac.Text Then
                                                                        edTb_aconriac.NTSTextDB = NTSZOOM.strIn
                                                                    End If
                                                                Else
                                                                    ' This is the last explicit field in the chain. If
                                                                    ' none of the listed controls has focus, control
                                                                    ' moves on to the Else branch.
                                                                    If edTb_acontimba.Focused = True Then
                                                                        SetFastZoom(edTb_acontimba.Text, oParamPATB)
                                                                        NTSZOOM.strIn = edTb_acontimba.Text
                                                                        oParamPATB.bVisGriglia = True
                                                                        oParamPATB.strTipo = "S"
                                                                        oParamPATB.bTipoProposto = False
                                                                        NTSZOOM.ZoomStrIn("ZOOMANAGRAS", DittaCorrente, oParamPATB)
                                                                        If NTSZOOM.strIn <> edTb_acontimba.Text Then
                                                                            edTb_acontimba.NTSTextDB = NTSZOOM.strIn
                                                                        End If
                                                                    Else
                                                                        ' Any focused control not listed above, including
                                                                        ' one on another part of the form, is passed to the
                                                                        ' inherited standard zoom. That call runs without
                                                                        ' the parameter object built here.
                                                                        NTSCallStandardZoom()
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If


                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
        ' Any exception raised by the key lookup, SetFastZoom or the zoom call is passed to
        ' GestError with the form and the application's error settings and is not rethrown. A
        ' failure before the write-back therefore leaves the focused field unchanged.
        Dim strMsgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
    End Try
  End Sub


  ''' <summary>
  ''' SendWait sends the F1 keystroke to the active window and waits until it has been processed, so
  ''' whatever F1 triggers runs before this handler returns.
  ''' </summary>
  Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
    SendKeys.SendWait("{F1}")
  End Sub

  ''' <summary>
  ''' Closing depends on the Boolean returned by Salva.
  ''' </summary>
  Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
    ' When Salva returns False, the handler exits before Me.Close, so the form stays open with its
    ' data as it was.
    If Salva() = False Then
      Exit Sub
    End If

    ' Close is reached only after a successful Salva, so the form does not close through this
    ' button until Salva returns True.
    Me.Close()
  End Sub

#End Region

End Class
