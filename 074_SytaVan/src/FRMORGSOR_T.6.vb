' Reacts to notifications raised by the business entity while this form is open. The base class
' handles each notification first. A few whole event names then refresh parts of the form.
' Otherwise the event string is split on "|" into commands. The first ten characters of each
' command pick the action, and any data starts at position 11. The actions enable or disable
' fields, show notes in modal message windows, ask the user questions, fill the totals, or open
' child windows, and some send an answer back to the entity through e.RetValue.
Imports BEORGSOR
Imports BNXXSOCI
Imports BNXXFILT
Imports BEMGDOCU
Imports DevExpress.XtraBars
Imports System.Data
Imports BEORGNNO
Imports System.Math
Imports BEVECOPA
Imports System.Drawing

Partial Public Class FRMORGSOR_T
    Inherits FRM__CHIL

#Region " NTSVoci EDIT e GRID "


#End Region

#Region " GestisciEventiEntity "
    ''' <summary>
    ''' Entity callback, overridden from FRM__CHIL. ByRef e lets cases such as LeggiPromo,
    ''' DataValDB. and DOAUTS___: hand a value back to the caller in e.RetValue.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Dim ff As FRM__MSGB
        Dim i As Integer
        Dim ii As Integer
        Dim oCldp As CLE__CLDP = Nothing
        Dim str As String = ""
        Dim strRispo() As String
        Dim edTmp1 As NTSTextBoxData
        Dim oCldpBCL1 As CLE__CLDP
        Dim oCldpLott As CLE__CLDP
        Dim oTxtLot As Control
        Dim strMsg As String = ""
        Dim par() As Char


        ' Events not meant for this instance are ignored, so the base handler does not run for
        ' them either.
        If Not IsMyThrowRemoteEvent() Then Exit Sub

        'PRIMA DI TUTTO GESTIONE DEL DOC D BASE
        MyBase.GestisciEventiEntity(sender, e)

        ' The first Select matches the whole event string and runs even while loading.
        ' CaricaGrigliaPromozioni and MostraPropostaOmaggi return at once, while
        ' AggiornaColoreAbiCab and FormatQtaEsistCorpo fall through to the command parsing below.
        Try
            Select Case e.TipoEvento
                Case "AggiornaColoreAbiCab"
                    ColoraCampoAbiCab()
                Case "CaricaGrigliaPromozioni"
                    CaricaGrigliaPromozioni()
                    Exit Sub
                Case "MostraPropostaOmaggi"
                    MostraPropostaOmaggi()
                    Exit Sub
                Case "FormatQtaEsistCorpo"
                    FormatQtaEsistCorpo()

            End Select
            'NON GENERARE EVENTI ENTITY DURANTE IL LOAD
            If bInLoadOrd Then Exit Sub


            ' A string shorter than ten characters cannot hold a ten-character command code, so it
            ' is dropped here.
            If e.TipoEvento.Trim.Length < 10 Then Exit Sub

#Disable Warning BC42016 ' Conversione implicita da "String" a "Char()".
            ' The Split argument is a String converted to Char(), so "|" acts as a
            ' single-character separator. For example, "CambioDtPg|ArticoloTC:S" runs two commands
            ' in order.
            For i = 0 To e.TipoEvento.Split("|").Length - 1
                ' Each command has the form code(10) + one separator character + payload. That is
                ' why payload reads use Substring(11).
                Select Case e.TipoEvento.Split("|")(i).Substring(0, 10)
                    Case "PRINTWORD:"
                        ' Unlike the other cases, the title suffix is taken from the full event
                        ' string after its first ten characters, not from the current segment.
                        Me.Text = oApp.Tr(Me, 127826697267656250, "Elaborazione documento ") + e.TipoEvento.Substring(10)
                    Case "edDtPrimoP"
                        ' Payload "N" plainly disables the payment date field. Any other flag goes
                        ' through GctlSetVisEnab instead.
                        If e.TipoEvento.Split("|")(i).Substring(11, 1) = "N" Then
                            edEt_datapag.Enabled = False
                        Else
                            GctlSetVisEnab(edEt_datapag, False)
                        End If

                    Case "ChiediDest"
                        ' The question defaults to Yes. On Yes, focus moves to the destination
                        ' code so the zoom that opens next applies to that field.
                        If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 127791955341718750, "Il cliente/fornitore indicato non possiede alcuna destinazione diversa predefinita; provvedere alla selezione?")) = Windows.Forms.DialogResult.Yes Then
                            Me.edEt_coddest.Focus()
                            Me.tlbZoom_ItemClick(Me, Nothing)
                        End If
                    Case "VNoteConto"
                        ' Notes window: the FRM__MSGB zoom and cancel buttons are hidden, leaving
                        ' only confirmation. The payload text is the message. The form is disposed
                        ' right after ShowDialog returns.
                        ff = CType(NTSNewFormModal("FRM__MSGB"), FRM__MSGB)
                        ff.Init(oMenu, Nothing, DittaCorrente, Nothing)
                        ff.cmdZoom.Visible = False
                        ff.cmdAnnulla.Visible = False
                        ff.edMess.Text = e.TipoEvento.Split("|")(i).Substring(11)
                        ff.Text = "NOTE RELATIVE AL CONTO " + oCleGsor.lContoCF.ToString
                        ff.ShowDialog()
                        ff.Dispose()
                        ff = Nothing
                    Case "VNoteContD"
                        ff = CType(NTSNewFormModal("FRM__MSGB"), FRM__MSGB)
                        ff.Init(oMenu, Nothing, DittaCorrente, Nothing)
                        ff.cmdZoom.Visible = False
                        ff.cmdAnnulla.Visible = False
                        ff.edMess.Text = e.TipoEvento.Split("|")(i).Substring(11)
                        ff.Text = "NOTE RELATIVE ALLA DESTINAZIONE DIVERSA DEL CONTO " + oCleGsor.lContoCF.ToString
                        ff.ShowDialog()
                        ff.Dispose()
                        ff = Nothing
                    Case "VNoteArtic"
                        ff = CType(NTSNewFormModal("FRM__MSGB"), FRM__MSGB)
                        ff.Init(oMenu, Nothing, DittaCorrente, Nothing)
                        ff.cmdZoom.Visible = False
                        ff.cmdAnnulla.Visible = False
                        ff.edMess.Text = e.TipoEvento.Split("|")(i).Substring(11)
                        ' The title uses the article code from the first row of dttArti.
                        ff.Text = "NOTE RELATIVE ALL'ARTICOLO " + oCleGsor.dttArti.Rows(0).Item("ar_codart").ToString
                        ff.ShowDialog()
                        ff.Dispose()
                        ff = Nothing
                    Case "CambioDtPg"
                        ' Keeps the payment date equal to the document date only while the user
                        ' cannot edit it.
                        If Not edEt_datapag.Enabled Then
                            edEt_datapag.Text = edet_datdoc.Text
                        End If
                    Case "GestScoVal"
                        ' Currency and scorpo controls are only reconsidered while the body grid
                        ' has no rows. Once rows exist, both are locked.
                        If dsGsor.Tables("CORPO").Rows.Count = 0 Then
                            If Not ckEt_scorpo.Checked Then
                                ' When bModPM is on and et_tipork is "H", the currency control is
                                ' left as it is.
                                If oCleGsor.bModPM And oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "H" Then
                                Else
                                    GctlSetVisEnab(edEt_valuta, False)
                                End If
                            End If
                            ' A currency code of "0" also sends the scorpo checkbox through
                            ' GctlSetVisEnab.
                            If edEt_valuta.Text = "0" Then
                                GctlSetVisEnab(ckEt_scorpo, False)
                            End If
                        Else
                            Me.ckEt_scorpo.Enabled = False
                            Me.edEt_valuta.Enabled = False
                        End If

                    Case "ArticoloTC"
                        ' Flag "S" locks the quantity column. Otherwise it is locked only when the
                        ' header's et_retail is "S".
                        Select Case e.TipoEvento.Split("|")(i).Substring(11, 1)
                            Case "S"
                                Me.ec_quant.Enabled = False
                            Case Else
                                If NTSCStr(oCleGsor.dttET.Rows(0).Item("et_retail")) = "S" Then
                                    Me.ec_quant.Enabled = False
                                Else
                                    GctlSetVisEnab(Me.ec_quant, False)
                                End If
                        End Select
                    Case "LeggiDispo"
                        ' The payload holds four fields separated by "§": the article code and
                        ' three integers, passed in that order with a fixed "?" as the last
                        ' argument.
                        strRispo = e.TipoEvento.Split("|")(i).Substring(11).Split("§")
                        LeggiDisponibilitaArticolo(strRispo(0), NTSCInt(strRispo(1)), NTSCInt(strRispo(2)), NTSCInt(strRispo(3)), "?")

                    Case "LeggiPromo"
                        ' The payload is passed along with the document date in short date form,
                        ' and the result goes back to the entity as a string.
                        e.RetValue = LeggiPromozioni(e.TipoEvento.Split("|")(i).Substring(11), NTSCDate(Me.edet_datdoc.Text).ToShortDateString).ToString

                    Case "AggTotali."
                        ' The payload holds ten "§"-separated values in fixed pairs: spese,
                        ' imponibile, IVA, totale and residuo, each followed by its "v"
                        ' counterpart.
                        strRispo = e.TipoEvento.Split("|")(i).Substring(11).Split("§")
                        Me.edTotSpese.NTSTextDB = strRispo(0)
                        Me.edTotSpesev.NTSTextDB = strRispo(1)
                        Me.edTotImponib.NTSTextDB = strRispo(2)
                        Me.edTotImponibv.NTSTextDB = strRispo(3)
                        Me.edTotIva.NTSTextDB = strRispo(4)
                        Me.edTotIvav.NTSTextDB = strRispo(5)
                        Me.edTotale.NTSTextDB = strRispo(6)
                        Me.edTotalev.NTSTextDB = strRispo(7)
                        Me.edResiduo.NTSTextDB = strRispo(8)
                        Me.edResiduov.NTSTextDB = strRispo(9)


                    Case "DataValDB."
                        ' The prompt starts from the document date. A blank answer warns the user
                        ' and returns "" so no explosion happens. Otherwise the text is checked
                        ' below.
                        Do
                            str = oApp.InputBoxNew(oApp.Tr(Me, 128599797686718750, "Inserire la data di validità della distinta base:"), Me.edet_datdoc.Text)
                            If str.Trim = "" Then
                                oApp.MsgBoxInfo(oApp.Tr(Me, 130168136837609317, "Attenzione" & vbCrLf & "Non è stata indicata una data valida." & vbCrLf & "L'eventuale esplosione di materiali nella Distinta Base NON sarà effettuata."))
                                e.RetValue = ""
                            Else
                                ' A hidden temporary date box set up with NTSSetParam does the
                                ' checking. If assigning the text leaves it empty, the input was
                                ' rejected and Continue Do asks again.
                                edTmp1 = New NTSTextBoxData
                                edTmp1.Text = ""
                                edTmp1.Name = "edTmp1"
                                edTmp1.Visible = False
                                edTmp1.Parent = Me
                                edTmp1.NTSSetParam(oMenu, oApp.Tr(Me, 128599798701250000, "Data di validità della distinta base."), True)
                                edTmp1.Text = str
                                If edTmp1.Text = "" Then
                                    edTmp1.Dispose()
                                    Continue Do
                                End If
                                e.RetValue = edTmp1.Text
                                edTmp1.Dispose()
                            End If
                            ' Reached after a blank answer or an accepted date, so the prompt
                            ' repeats only for rejected text.
                            Exit Do
                        Loop

                    Case "SCHEDATRAS"
                        ' The optional flag is the character at position 11. "S" opens the
                        ' transport sheet with False, and any other flag or no flag at all opens
                        ' it with True.
                        If e.TipoEvento.Split("|")(i).Length > 11 Then
                            Select Case e.TipoEvento.Split("|")(i).Substring(11, 1)
                                Case "S"
                                    ApriSchedaTrasp(False)
                                Case Else
                                    ApriSchedaTrasp(True)
                            End Select
                        Else
                            ApriSchedaTrasp(True)
                        End If

                    Case "DOAUTS___:"
                        ' Unlike the other cases, the data comes from e.Message: four
                        ' ";"-separated values, two integers, a decimal and a string.
                        strRispo = e.Message.Split(";")
                        oCldp = New CLE__CLDP
                        oCldp.dPar1 = NTSCInt(strRispo(0))
                        oCldp.dPar2 = NTSCInt(strRispo(1))
                        oCldp.dPar3 = NTSCDec(strRispo(2))
                        oCldp.strPar1 = strRispo(3)
                        oMenu.RunChild("SytaVan", "FRMPMAUTS", "", DittaCorrente, "", "BNPMAUTS", oCldp, "", True, True)
                        ' The child reports its outcome through bPar1 on the same CLE__CLDP object
                        ' it was given, and a set flag returns "OK".
                        If oCldp.bPar1 Then e.RetValue = "OK"

                    Case "APRIANALO:"
                        strRispo = e.Message.Split("§")
                        oCldpLott = New CLE__CLDP
                        oTxtLot = New Control
                        ' Builds "APRI;code;number;": the code is padded right to CodartMaxLen,
                        ' and the number is zero-padded to nine digits, so "12" becomes
                        ' "000000012".
                        oCldpLott.strParam = "APRI;" + strRispo(0).PadRight(CodartMaxLen) + ";" + strRispo(1).PadLeft(9, "0") + ";"
                        ' The throwaway control carries the lot of the grid row currently selected
                        ' into the zoom.
                        oTxtLot.Text = NTSCStr(grvRighe.NTSGetCurrentDataRow()("xxo_lottox"))
                        NTSZOOM.OpenChildGest(oTxtLot, "ZOOMANALOTTI", DittaCorrente, False, oCldpLott)
                    Case "VNoteArtic:"
                        ff = CType(NTSNewFormModal("FRM__MSGB"), FRM__MSGB)
                        ff.Init(oMenu, Nothing, DittaCorrente, Nothing)
                        ff.cmdZoom.Visible = False
                        ff.cmdAnnulla.Visible = False
                        ff.edMess.Text = e.TipoEvento.Split("|")(i).Substring(11)
                        ff.Text = "NOTE RELATIVE ALL'ARTICOLO"
                        ff.ShowDialog()
                        ff.Dispose()
                        ff = Nothing
                End Select
            Next
#Enable Warning BC42016 ' Conversione implicita da "String" a "Char()".

        Catch ex As Exception
            ' Any exception in the handling above is routed to GestError with the application's
            ' error info and log file, so it does not reach the entity that raised the event.
            strMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
#End Region

End Class
