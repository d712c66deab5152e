' Handles entity events raised for the order form by dispatching on the event's TipoEvento text. A
' few whole-name events refresh parts of the form directly; every other event string is split on
' "|" into commands, each keyed by its first ten characters with any payload starting at index 11.
' Commands toggle field enabling, show note dialogs, update totals, prompt for a date, or open
' child windows, and some hand a reply back to the raising code through e.RetValue. Any exception
' is passed to GestError instead of propagating.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__STD
Imports System.Data.SqlClient
Partial Public Class FRMORGSOR
    Inherits FRM__CHIL

    ''' <summary>
    ''' Overrides the base entity-event handler; e is ByRef so values written to e.RetValue reach
    ''' the code that raised the event.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As System.Object, ByRef e As NTSEventArgs)
        Dim frmMsgBox As FRM__MSGB
        Dim r As Integer = 0
        Dim d As Integer = 0
        Dim oDettGsor As CLE__CLDP = Nothing
        Dim strInput As String = ""
        Dim sParts() As String, sParts2() As String
        Dim oDato As NTSTextBoxData
        Dim oLSchedeTrasp As CLE__CLDP, oLStampaAnalo As CLE__CLDP
        Dim ctlTmp As Windows.Forms.Control
        Dim cReturn As String, cProc As String
        Dim sSep As Char() = {"|"c}
        Dim sSep1 As Char() = {"§"c}
        Dim sSep2 As Char() = {"-"c}
        Dim nMaxIndex As Integer
        Dim strEvento As String
        Dim xVar As Object
        Dim oChildRic As CLE__CLDP
        Dim oEvent As CLE__EVNT

        ' Events not meant for this form are ignored before the base handler runs, so neither the
        ' base nor this form reacts to them.
        If IsMyThrowRemoteEvent() = False Then
            Exit Sub
        End If

        ' NESSUNA DICHIARAZIONE SOTTO QUEST'ISTRUZIONE
        MyBase.GestisciEventiEntity(sender, e)

        Try
            ' Exact-name events: three return at once, while FormatQtaEsistCorpo falls through to
            ' the command parsing below, where its first ten characters "FormatQtaE" match no
            ' command.
            Select Case e.TipoEvento
                Case "AggiornaColoreAbiCab"
                    ColoraCampoAbiCab()
                    Return

                Case "CaricaGrigliaPromozioni"
                    CaricaGrigliaPromozioni()
                    Return

                Case "MostraPropostaOmaggi"
                    MostraPropostaOmaggi()
                    Return

                Case "FormatQtaEsistCorpo"
                    FormatQtaEsistCorpo()

            End Select
            ' While bInLoadOrd is set, every "|"-separated command is suppressed, though the
            ' exact-name events above still run.
            If bInLoadOrd = True Then
                Exit Sub
            End If

            ' The length test applies to the whole trimmed string, not to each part.
            If e.TipoEvento.Trim.Length < 10 Then
                Exit Sub
            End If

            ' Example: "VNoteConto:some text|CambioDtPg" yields two commands, the key "VNoteConto"
            ' with message "some text" taken from index 11, then "CambioDtPg".
            sParts = Split(e.TipoEvento, "|")
            For r = 0 To sParts.Length - 1
                strEvento = sParts(r).Substring(0, 10)
                Select Case strEvento
                    Case "PRINTWORD:"
                        ' Here the colon is part of the ten-character key, so the document name is
                        ' read from index 10.
                        Me.Text = oApp.Tr(Me, 127826697267656250, "Elaborazione documento ") & _
                                    sParts(r).Substring(10)
                    Case "edDtPrimoP"
                        ' Character 11 is a flag: "N" disables the payment date outright, and any
                        ' other value passes the field to GctlSetVisEnab.
                        If sParts(r).Substring(11, 1) = "N" Then
                            edEt_datapag.Enabled = False
                        Else
                            GctlSetVisEnab(edEt_datapag, False)
                        End If

                    Case "ChiediDest"
                        If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 127791955341718750, "Il cliente/fornitore indicato non possiede " + _
                                                                              "alcuna destinazione diversa predefinita; provvedere alla selezione?")) = Windows.Forms.DialogResult.Yes Then
                            edEt_coddest.Focus()
                            tlbZoom_ItemClick(Me, Nothing)
                        End If

                    Case "VNoteConto"
                        ' Each note command shows the payload in a modal message box with the zoom
                        ' and cancel buttons hidden, and disposes it once it is closed.
                        frmMsgBox = NTSNewFormModal("FRM__MSGB")
                        frmMsgBox.Init(oMenu, Nothing, DittaCorrente, Nothing)
                        frmMsgBox.cmdZoom.Visible = False
                        frmMsgBox.cmdAnnulla.Visible = False
                        frmMsgBox.edMess.Text = sParts(r).Substring(11)
                        frmMsgBox.Text = "NOTE RELATIVE AL CONTO " & oCleGsor.lContoCF.ToString
                        frmMsgBox.ShowDialog()
                        frmMsgBox.Dispose()
                        frmMsgBox = Nothing
                    Case "VNoteContD"
                        frmMsgBox = NTSNewFormModal("FRM__MSGB")
                        frmMsgBox.Init(oMenu, Nothing, DittaCorrente, Nothing)
                        frmMsgBox.cmdZoom.Visible = False
                        frmMsgBox.cmdAnnulla.Visible = False
                        frmMsgBox.edMess.Text = sParts(r).Substring(11)
                        frmMsgBox.Text = "NOTE RELATIVE ALLA DESTINAZIONE DIVERSA DEL CONTO " & oCleGsor.lContoCF.ToString
                        frmMsgBox.ShowDialog()
                        frmMsgBox.Dispose()
                        frmMsgBox = Nothing
                    Case "VNoteArtic"
                        frmMsgBox = NTSNewFormModal("FRM__MSGB")
                        frmMsgBox.Init(oMenu, Nothing, DittaCorrente, Nothing)
                        frmMsgBox.cmdZoom.Visible = False
                        frmMsgBox.cmdAnnulla.Visible = False
                        frmMsgBox.edMess.Text = sParts(r).Substring(11)
                        ' The title uses the article code from the first row of dttArti, so that
                        ' table must hold at least one row when this command arrives.
                        frmMsgBox.Text = "NOTE RELATIVE ALL'ARTICOLO " & oCleGsor.dttArti.Rows(0)("ar_codart").ToString
                        frmMsgBox.ShowDialog()
                        frmMsgBox.Dispose()
                        frmMsgBox = Nothing

                    Case "CambioDtPg"
                        ' Only while the payment date is disabled does it follow the document
                        ' date.
                        If edEt_datapag.Enabled = False Then
                            edEt_datapag.Text = edet_datdoc.Text
                        End If

                    Case "GestScoVal"
                        ' Currency and tax-exclusion settings can change only while the document
                        ' body has no rows; once rows exist both controls are disabled.
                        If dsGsor.Tables("CORPO").Rows.Count = 0 Then
                            If ckEt_scorpo.Checked = False Then
                                ' With bModPM set and document type "H" the currency field is left
                                ' as it is.
                                If oCleGsor.bModPM = True And oCleGsor.dttET.Rows(0)("et_tipork").ToString = "H" Then
                                Else
                                    GctlSetVisEnab(edEt_valuta, False)
                                End If
                            End If

                            If edEt_valuta.Text = "0" Then
                                GctlSetVisEnab(ckEt_scorpo, False)
                            End If
                        Else
                            ckEt_scorpo.Enabled = False
                            edEt_valuta.Enabled = False
                        End If

                    Case "ArticoloTC"
                        ' Quantity is disabled when the payload flag is "S" or the header's
                        ' et_retail is "S"; otherwise GctlSetVisEnab decides.
                        If sParts(r).Substring(11, 1) = "S" Then
                            ec_quant.Enabled = False
                        Else
                            If NTSCStr(oCleGsor.dttET.Rows(0)("et_retail")) = "S" Then
                                ec_quant.Enabled = False
                            Else
                                GctlSetVisEnab(ec_quant, False)
                            End If
                        End If

                    Case "LeggiDispo"
                        ' The payload holds four "§"-separated fields, an article code and three
                        ' integers, passed on together with a "?" argument.
                        sParts2 = Split(sParts(r).Substring(11), "§")
                        LeggiDisponibilitaArticolo(sParts2(0), NTSCInt(sParts2(1)), NTSCInt(sParts2(2)), NTSCInt(sParts2(3)), "?")

                    Case "LeggiPromo"
                        ' The reply goes back to the raiser as a string, with the document date
                        ' converted to a short date string.
                        e.RetValue = LeggiPromozioni(sParts(r).Substring(11), NTSCDate(edet_datdoc.Text).ToShortDateString).ToString

                    Case "AggTotali."
                        ' Exactly ten "§"-separated values are expected, in pairs per total; with
                        ' fewer, the index raises an exception that the outer Catch passes to
                        ' GestError.
                        sParts2 = Split(sParts(r).Substring(11), "§")
                        edTotSpese.NTSTextDB = sParts2(0)
                        edTotSpesev.NTSTextDB = sParts2(1)
                        edTotImponib.NTSTextDB = sParts2(2)
                        edTotImponibv.NTSTextDB = sParts2(3)
                        edTotIva.NTSTextDB = sParts2(4)
                        edTotIvav.NTSTextDB = sParts2(5)
                        edTotale.NTSTextDB = sParts2(6)
                        edTotalev.NTSTextDB = sParts2(7)
                        edResiduo.NTSTextDB = sParts2(8)
                        edResiduov.NTSTextDB = sParts2(9)

                    Case "DataValDB."
InputData:
                        ' A blank answer skips the bill-of-materials explosion and returns an
                        ' empty RetValue after warning the user.
                        strInput = oApp.InputBoxNew(oApp.Tr(Me, 128599797686718750, "Inserire la data di validità della distinta base:"), edet_datdoc.Text)
                        If strInput.Trim = "" Then
                            oApp.MsgBoxInfo(oApp.Tr(Me, 130168136837609317, "Attenzione" + vbNewLine + _
                                                                            "Non è stata indicata una data valida." + vbNewLine + _
                                                                            "L'eventuale esplosione di materiali nella Distinta Base NON sarà effettuata."))
                            e.RetValue = ""
                        Else
                            ' A hidden NTSTextBoxData parented to the form receives the typed
                            ' text; if its Text is empty afterwards, the entry counts as not
                            ' accepted and the prompt repeats through InputData until a value
                            ' sticks or the user leaves it blank.
                            oDato = New NTSTextBoxData
                            oDato.Text = ""
                            oDato.Name = "edTmp1"
                            oDato.Visible = False
                            oDato.Parent = Me
                            oDato.NTSSetParam(oMenu, oApp.Tr(Me, 128599798701250000, "Data di validità della distinta base."), True)
                            oDato.Text = strInput
                            If oDato.Text = "" Then
                                oDato.Dispose()
                                GoTo InputData
                            Else
                                ' The control's text, not the raw input, is returned, so the reply
                                ' carries the value as the control holds it.
                                e.RetValue = oDato.Text
                                oDato.Dispose()
                            End If
                        End If

                    Case "SCHEDATRAS"
                        ' With no flag character after the key, or any flag other than "S",
                        ' ApriSchedaTrasp gets True; only "S" passes False.
                        If sParts(r).Length > 11 Then
                            If sParts(r).Substring(11, 1) = "S" Then
                                ApriSchedaTrasp(False)
                            Else
                                ApriSchedaTrasp(True)
                            End If
                        Else
                            ApriSchedaTrasp(True)
                        End If

                    Case "DOAUTS___:"
                        ' Parameters come from e.Message rather than from the command part: two
                        ' integers, a decimal and a string separated by ";".
                        sParts2 = Split(e.Message, ";")
                        oDettGsor = New CLE__CLDP
                        oDettGsor.dPar1 = NTSCInt(sParts2(0))
                        oDettGsor.dPar2 = NTSCInt(sParts2(1))
                        oDettGsor.dPar3 = NTSCDec(sParts2(2))
                        oDettGsor.strPar1 = sParts2(3)
                        oMenu.RunChild("SytaVan", "FRMPMAUTS", "", DittaCorrente, "", "BNPMAUTS", oDettGsor, "", True, True)
                        ' The child sets bPar1 on the shared CLE__CLDP to signal success; only
                        ' then is "OK" returned, and otherwise RetValue is left untouched.
                        If oDettGsor.bPar1 = True Then
                            e.RetValue = "OK"
                        End If

                    Case "APRIANALO:"
                        sParts2 = Split(e.Message, "§")
                        oChildRic = New CLE__CLDP()
                        ctlTmp = New Windows.Forms.Control
                        ' The article code is padded right to CodartMaxLen and the second field
                        ' left-padded with zeros to nine digits, so "123" becomes "000000123".
                        oChildRic.strParam = "APRI;" & sParts2(0).PadRight(CodartMaxLen) & ";" & sParts2(1).PadLeft(9, "0"c) & ";"
                        ' The temporary control carries the current grid row's xxo_lottox value
                        ' into the zoom as its starting text.
                        ctlTmp.Text = NTSCStr(grvRighe.NTSGetCurrentDataRow()("xxo_lottox"))
                        NTSZOOM.OpenChildGest(ctlTmp, "ZOOMANALOTTI", DittaCorrente, False, oChildRic)


                    Case "VNoteArtic:"
                        frmMsgBox = NTSNewFormModal("FRM__MSGB")
                        frmMsgBox.Init(oMenu, Nothing, DittaCorrente, Nothing)
                        frmMsgBox.cmdZoom.Visible = False
                        frmMsgBox.cmdAnnulla.Visible = False
                        frmMsgBox.edMess.Text = sParts(r).Substring(11)
                        frmMsgBox.Text = "NOTE RELATIVE ALL'ARTICOLO"
                        frmMsgBox.ShowDialog()
                        frmMsgBox.Dispose()
                        frmMsgBox = Nothing
                End Select
            Next r

        Catch ex As Exception
            ' The error is logged and shown through GestError, so the handler never rethrows to
            ' the raiser.
            cProc = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


End Class
