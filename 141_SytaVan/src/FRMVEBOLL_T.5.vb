' Reacts to events whose TipoEvento string drives the form: a few names are matched on the whole
' string first, then the string is split on "|" and each token is dispatched on its first 10
' characters. Payload usually starts at index 11, after a one-character separator. Results go back
' to the raiser through the ByRef e.RetValue. Any exception stops the remaining tokens and goes to
' GestError.
Imports SytaVan.CLN__STD

Partial Public Class FRMVEBOLL_T
  Inherits FRM__CHIL

#Region " Designer Fields "
#End Region

  Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
    Dim i As Integer = 0
    Dim k As Integer = 0
    Dim t() As String
    Dim tm() As String
    Dim tr As NTSTextBoxData
    Dim vPromo As String = ""
    Dim d As CLE__CLDP = Nothing
    Dim frmPM As FRM__MSG1 = Nothing
    Dim cldp As CLE__CLDP = Nothing
    Dim nRetVal As Integer
    Dim sVal As String
    Dim control As System.Windows.Forms.Control
    Dim tim As DateTime

    ' Only events passing IsMyThrowRemoteEvent are handled, and the base handler always runs
    ' before the local dispatch.
    If Not IsMyThrowRemoteEvent() Then Return

    MyBase.GestisciEventiEntity(sender, e)

    Try

      ' Whole-string matches; the promotion cases return at once, while the other two fall through
      ' to the token loop, where their first 10 characters match no key.
      Select Case (e.TipoEvento)

        Case "AggiornaColoreAbiCab"
          ColoraCampoAbiCab()

        Case "CaricaGrigliaPromozioni"
          CaricaGrigliaPromozioni()
          Return

        Case "MostraPropostaOmaggi"
          MostraPropostaOmaggi()
          Return

        Case "FormatQtaEsistCorpo"
          FormatQtaEsistCorpo()

      End Select

      ' While bInLoadDoc is True, only the whole-string events above are acted on.
      If (bInLoadDoc = True) Then Exit Sub

      '--------------------------------------------------
      'Ciclo sul pacco di eventi, se ce ne fosse più d'uno
      '--------------------------------------------------
      If (e.TipoEvento.Trim.Length < 10) Then Exit Sub
      ' Example: "edDtPrimoP:N|CambioDtPg" gives key "edDtPrimoP" with flag "N", then key
      ' "CambioDtPg".
      t = e.TipoEvento.Split("|"c)
      For i = 0 To t.Length - 1

        Select Case t(i).Substring(0, 10)

          ' The colon is part of this key, so the title text starts at index 10, not 11.
          Case "PRINTWORD:"
            Me.Text = oApp.Tr(Me, 127826697267656250, "Elaborazione documento ") & t(i).Substring(10)

          Case "edDtPrimoP"
            ' Flag "N" disables the payment date directly; any other flag goes through
            ' GctlSetVisEnab with False.
            If (t(i).Substring(11, 1) = "N") Then
              edEt_datapag.Enabled = False
            Else
              GctlSetVisEnab(Me.edEt_datapag, False)
            End If

          Case "ChiediDest"
            If (oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 127791955341718750, "Il cliente/fornitore indicato non possiede alcuna destinazione diversa predefinita; provvedere alla selezione?")) = System.Windows.Forms.DialogResult.Yes) Then
              ' Focus is moved to the destination field before the zoom handler is invoked.
              Me.edEt_coddest.Focus()
              Me.tlbZoom_ItemClick(Me, Nothing)
            End If

          Case "VNoteConto"
            ' The modal form shows only the note text, with zoom and cancel hidden, and is
            ' disposed once ShowDialog returns.
            frmPM = CType(NTSNewFormModal("FRM__MSG1"), FRM__MSG1)
            frmPM.Init(oMenu, Nothing, DittaCorrente, Nothing)
            frmPM.cmdZoom.Visible = False
            frmPM.cmdAnnulla.Visible = False
            frmPM.edMess.Text = t(i).Substring(11)
            frmPM.Text = "NOTE RELATIVE AL CONTO " & oCleBoll.lContoCF.ToString
            frmPM.ShowDialog()
            frmPM.Dispose()
            frmPM = Nothing


          Case "VNoteContD"
            frmPM = CType(NTSNewFormModal("FRM__MSG1"), FRM__MSG1)
            frmPM.Init(oMenu, Nothing, DittaCorrente, Nothing)
            frmPM.cmdZoom.Visible = False
            frmPM.cmdAnnulla.Visible = False
            frmPM.edMess.Text = t(i).Substring(11)
            frmPM.Text = "NOTE RELATIVE ALLA DESTINAZIONE DIVERSA DEL CONTO " & oCleBoll.lContoCF.ToString
            frmPM.ShowDialog()
            frmPM.Dispose()
            frmPM = Nothing


          Case "CambioDtPg"
            ' The payment date copies the document date only while its field is disabled.
            If (edEt_datapag.Enabled = False) Then
              edEt_datapag.Text = edet_datdoc.Text
            End If

          Case "GestScoVal"
            ' Currency and tax-inclusive settings stay adjustable only while the body has no rows.
            ' The empty branch leaves the currency field untouched for bModPM documents of type
            ' "T".
            If (dsBoll.Tables("CORPO").Rows.Count = 0) Then
              If (ckEt_scorpo.Checked = False) Then
                If (oCleBoll.bModPM = True And oCleBoll.dttET.Rows(0)("et_tipork").ToString = "T") Then
                Else
                  GctlSetVisEnab(Me.edEt_valuta, False)
                End If
              End If
              If (edEt_valuta.Text = "0") Then GctlSetVisEnab(Me.ckEt_scorpo, False)
            Else
              Me.ckEt_scorpo.Enabled = False
              Me.edEt_valuta.Enabled = False
            End If

          Case "ArticoloTC"
            ' Quantity is locked when the flag is "S", for existing type "T" documents with
            ' bCarProdInAvlavp set and bTerzista off, or when tm_retail is "S".
            If (t(i).Substring(11, 1) = "S") Then
              Me.ec_quant.Enabled = False
            ElseIf (oCleBoll.bNew = False And oCleBoll.bCarProdInAvlavp = True And oCleBoll.dttET.Rows(0)("et_tipork").ToString = "T" And oCleBoll.bTerzista = False) Then
              Me.ec_quant.Enabled = False
            Else
              If (NTSCStr(oCleBoll.dttETC.Rows(0)("tm_retail")) = "S") Then
                Me.ec_quant.Enabled = False
              Else
                GctlSetVisEnab(Me.ec_quant, False)
              End If
            End If

          Case "LeggiDispo"
            ' Expects four '§'-separated parts, a code and three integers; fewer parts throw and
            ' end up in the Catch.
            tm = t(i).Substring(11).Split("§"c)
            LeggiDisponibilitaArticolo(tm(0), NTSCInt(tm(1)), NTSCInt(tm(2)), NTSCInt(tm(3)), "?")

          Case "LeggiPromo"
            e.RetValue = (LeggiPromozioni(t(i).Substring(11), NTSCDate(Me.edet_datdoc.Text).ToShortDateString)).ToString

          Case "ApriAccont"
            ' Switches to tab index 1 before running the advance selection, and answers "YES" or
            ' "NO" in RetValue.
            If (oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128668859551718750, "Esistono precedenti documenti di acconto da evadere su questo cliente. Procedere alla selezione?")) = System.Windows.Forms.DialogResult.Yes) Then
              Me.tsBoll.SelectedTabPageIndex = 1
              Me.tlbSelezAcconti_ItemClick(Me.tlbSelezAcconti, Nothing)
              e.RetValue = "YES"
            Else
              e.RetValue = "NO"
            End If

          Case "AggTotali."
            ' Ten '§'-separated values in fixed order, each pair filling a total field and its "v"
            ' counterpart.
            tm = t(i).Substring(11).Split("§"c)
            Me.edTotSpese.NTSTextDB = tm(0)
            Me.edTotSpesev.NTSTextDB = tm(1)
            Me.edTotImponib.NTSTextDB = tm(2)
            Me.edTotImponibv.NTSTextDB = tm(3)
            Me.edTotIva.NTSTextDB = tm(4)
            Me.edTotIvav.NTSTextDB = tm(5)
            Me.edTotale.NTSTextDB = tm(6)
            Me.edTotalev.NTSTextDB = tm(7)
            Me.edResiduo.NTSTextDB = tm(8)
            Me.edResiduov.NTSTextDB = tm(9)

          Case "DataValDB."
' Blank input ends with a warning and an empty RetValue. Otherwise the text goes through a hidden
' temporary date textbox, and if that box reads back empty the prompt is shown again.
L10_PROMPT:
            vPromo = oApp.InputBoxNew(oApp.Tr(Me, 128599797686718750, "Inserire la data di validità della distinta base:"), Me.edet_datdoc.Text)
            If (vPromo.Trim = "") Then
              oApp.MsgBoxInfo(oApp.Tr(Me, 130168136837609317, "Attenzione" & vbCrLf &
                                                              "Non è stata indicata una data valida." & vbCrLf &
                                                              "L'eventuale esplosione di materiali nella Distinta Base NON sarà effettuata."))
              e.RetValue = ""
            Else
              tr = New SytaVan.NTSTextBoxData
              tr.Text = ""
              tr.Name = "edTmp1"
              tr.Visible = False
              tr.Parent = Me
              tr.NTSSetParam(oMenu, oApp.Tr(Me, 128599798701250000, "Data di validità della distinta base."), True)
              tr.Text = vPromo
              If (tr.Text = "") Then
                tr.Dispose()
                GoTo L10_PROMPT
              End If
              e.RetValue = tr.Text
              tr.Dispose()
            End If

          Case "SCHEDATRAS"
            ' With no flag, or any flag other than "S", ApriSchedaTrasp gets True; "S" gives
            ' False.
            If (t(i).Length > 11) Then
              If (t(i).Substring(11, 1) = "S") Then
                Me.ApriSchedaTrasp(False)
              Else
                Me.ApriSchedaTrasp(True)
              End If
            Else
              Me.ApriSchedaTrasp(True)
            End If

          Case "DOAUTS___:"
            ' Reads e.Message rather than the token, split on ';' into two integers, a decimal and
            ' a string. RetValue becomes "OK" only if the child sets bPar1, and is otherwise left
            ' as it was.
            tm = e.Message.Split(";"c)
            d = New CLE__CLDP
            d.dPar1 = NTSCInt(tm(0))
            d.dPar2 = NTSCInt(tm(1))
            d.dPar3 = NTSCDec(tm(2))
            d.strPar1 = tm(3)
            oMenu.RunChild("SytaVan", "FRMPMAUTS", "", DittaCorrente, "", "BNPMAUTS", d, "", True, True)
            If (d.bPar1 = True) Then
              e.RetValue = "OK"
            End If

          Case "APRIANALO:"
            tm = e.Message.Split("§"c)
            cldp = New CLE__CLDP
            control = New System.Windows.Forms.Control
            ' Builds "APRI;code;number;", with the code right-padded to CodartMaxLen and the
            ' number zero-padded to 9 digits, e.g. "123" becomes "000000123". The control carries
            ' the current row's xxo_lottox.
            cldp.strParam = "APRI;" & tm(0).PadRight(CodartMaxLen) & ";" & tm(1).PadLeft(9, "0"c) & ";"
            control.Text = NTSCStr(Me.grvRighe.NTSGetCurrentDataRow()("xxo_lottox"))
            NTSZOOM.OpenChildGest(control, "ZOOMANALOTTI", DittaCorrente, False, cldp)

          Case "SelCatForn"
            ' The full token, key included, is passed on.
            SelezionaCatalogoFornitori(t(i))

        End Select

      Next i

    Catch ex As Exception
      Call GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

End Class
