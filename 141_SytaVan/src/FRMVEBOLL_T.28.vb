' Toolbar click handlers for a document-editing form. Each reads the document header, which is the
' first row of oCleBoll.dttET, and the form's edit controls. It then does one of three things:
' opens another child program through oMenu.RunChild with a parameter string or parameter object,
' writes results back into the header row or the current grid row, or calls a method on oCleBoll.
' The handlers assume the header row already exists. Every handler catches exceptions and passes
' them to GestError, so a failure shows the error and leaves the form open.
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports SytaVan.CLN_SQL

Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL

#Region " Legatura Oggetti Bundle"

#Region " Toolbar campi finestra"

    Public Overridable Sub tlbOggettiAssociati_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOggettiAssociati.ItemClick
        Dim strPar As String = ""
        Try
            ' The parameter string is joined with '§' in fixed order: APRI, M, 0, document type,
            ' year, series, number, account. For example, type X, year 2020, series A, number 15
            ' and account 100 give "APRI§M§0§X§2020§A§15§100". Year, series and number come from
            ' the form's text boxes, not from the header row.
            strPar = "APRI§M§0§" & NTSCStr(Me.oCleBoll.dttET.Rows(0)("et_tipork")) & "§" & Me.edAnnoDoc.Text & "§" & Me.edSerieDoc.Text & "§" & Me.edNumDoc.Text & "§" & NTSCStr(Me.oCleBoll.dttET.Rows(0)("et_conto"))
            oMenu.RunChild("BS__AOLE", "CLS__AOLE", "", DittaCorrente, "", "", Nothing, strPar, True, True)

        Catch Err As Exception
            GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

#End Region
#End Region

    Public Overridable Sub tlbZoomBanche_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoomBanche.ItemClick
        Dim oParAzi As New CLE__PATB
        Try
            ' If the account or any bank field has focus, focus moves to the tab control before
            ' the zoom writes into those same fields.
            If Me.edEt_conto.Focused Or Me.edEt_abi.Focused Or Me.edEt_cab.Focused Or Me.edEt_banc1.Focused Or Me.edEt_banc2.Focused Then Me.tsBoll.Focus()

            ' The zoom receives the account as an integer string.
            NTSZOOM.strIn = NTSCInt(Me.edEt_conto.Text).ToString
            NTSZOOM.ZoomStrIn("ZOOMCLIBANC", DittaCorrente, oParAzi)
            ' The header is updated only when the zoom leaves a nonzero nAbi in oParAzi. Otherwise
            ' the ABI, CAB and bank description columns stay unchanged.
            If Not oParAzi.nAbi = 0 Then
                Me.oCleBoll.dttET.Rows(0)("et_abi") = NTSCInt(oParAzi.nAbi).ToString
                Me.oCleBoll.dttET.Rows(0)("et_cab") = NTSCInt(oParAzi.nCab).ToString
                Me.oCleBoll.dttET.Rows(0)("et_banc1") = oParAzi.strBanc1
                Me.oCleBoll.dttET.Rows(0)("et_banc2") = oParAzi.strBanc2
            End If
        Catch Err As Exception
            GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)

        End Try
    End Sub
    Public Overridable Sub tlbGenNumComm_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGenNumComm.ItemClick
        Dim dr As DataRow
        Dim strSubcommeca As String = " "
        Dim strMsgErr As String = ""
        Dim strDesCommeca As String = ""

        Try

            ' Which target gets the number depends on focus. The current grid row is chosen if the
            ' grid has focus and has a current row. Otherwise the header 'Commessa' field is
            ' chosen if it has focus. In any other case only an info message is shown.
            If Me.grRighe.Focused And Not Me.grvRighe.NTSGetCurrentDataRow Is Nothing Then

                dr = Me.grvRighe.NTSGetCurrentDataRow

                ' The header fields go to GeneraNumCommeca along with the row number, article code
                ' and descriptions of the current line. The returned number goes into ec_commeca.
                ' strSubcommeca and strMsgErr are read back after the call as outputs.
                Me.grvRighe.NTSGetCurrentDataRow("ec_commeca") = CType(Me.oCleBoll.oCleComm, CLELBMENU).GeneraNumCommeca(DittaCorrente, _
                                                                                           Me.oCleBoll.dttET.Rows(0)("et_tipork").ToString, _
                                                                                           NTSCInt(Me.oCleBoll.dttET.Rows(0)("et_anno")), _
                                                                                           Me.oCleBoll.dttET.Rows(0)("et_serie").ToString, _
                                                                                           NTSCInt(Me.oCleBoll.dttET.Rows(0)("et_numdoc")), _
                                                                                           NTSCInt(dr("ec_riga")), _
                                                                                           NTSCInt(Me.oCleBoll.dttET.Rows(0)("et_tipobf")), _
                                                                                           NTSCInt(Me.oCleBoll.dttET.Rows(0)("et_conto")), _
                                                                                           NTSCStr(dr("ec_codart")), _
                                                                                           NTSCStr(dr("ec_descr")), _
                                                                                           NTSCStr(dr("ec_desint")), _
                                                                                           NTSCStr(dr("ec_note")), _
                                                                                           NTSCDate(Me.oCleBoll.dttET.Rows(0)("et_datdoc")).ToShortDateString, _
                                                                                           strSubcommeca, "D", "", strMsgErr)

                Me.grvRighe.NTSGetCurrentDataRow("ec_subcommeca") = strSubcommeca

                ' The call's result is still written first. A non-empty message is shown
                ' afterwards as an error.
                If strMsgErr <> "" Then
                    oApp.MsgBoxErr(strMsgErr)
                End If

            ElseIf Me.edEt_commeca.Focused Then

                ' The header variant passes row 0 and single blanks instead of article data. It
                ' also reads strDesCommeca back, to display the description next to the field.
                Me.edEt_commeca.Text = CType(Me.oCleBoll.oCleComm, CLELBMENU).GeneraNumCommeca(DittaCorrente, _
                                                                                           Me.oCleBoll.dttET.Rows(0)("et_tipork").ToString, _
                                                                                           NTSCInt(Me.oCleBoll.dttET.Rows(0)("et_anno")), _
                                                                                           Me.oCleBoll.dttET.Rows(0)("et_serie").ToString, _
                                                                                           NTSCInt(Me.oCleBoll.dttET.Rows(0)("et_numdoc")), _
                                                                                           0, _
                                                                                           NTSCInt(Me.oCleBoll.dttET.Rows(0)("et_tipobf")), _
                                                                                           NTSCInt(Me.oCleBoll.dttET.Rows(0)("et_conto")), _
                                                                                           " ", " ", " ", " ", _
                                                                                           NTSCDate(Me.oCleBoll.dttET.Rows(0)("et_datdoc")).ToShortDateString, _
                                                                                           strSubcommeca, "D", strDesCommeca, strMsgErr).ToString
                Me.lbXx_commeca.Text = strDesCommeca
                Me.edEt_subcommeca.Text = strSubcommeca

                If strMsgErr <> "" Then
                    oApp.MsgBoxErr(strMsgErr)
                End If
            Else

                oApp.MsgBoxInfo(oApp.Tr(Me, 128552466709324500, "Posizionarsi su una riga di griglia con articolo impostato o nel campo 'Commessa' della testata del documento"))
            End If

        Catch Err As Exception
            GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbNavigazDoc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNavigazDoc.ItemClick
        Dim strPar As String = ""
        Try
            ' Unsaved new documents are rejected before any parameter string is built.
            If Me.oCleBoll.bNew Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128554237315694937, "Funzionalità non abilitata sui nuovi documenti"))
                Exit Sub
            End If
            ' Types F, I, P, S, T, U and Z are refused. All other types go on to document
            ' navigation.
            If Me.oCleBoll.dttET.Rows(0)("et_tipork").ToString = "F" Or Me.oCleBoll.dttET.Rows(0)("et_tipork").ToString = "I" Or _
               Me.oCleBoll.dttET.Rows(0)("et_tipork").ToString = "P" Or Me.oCleBoll.dttET.Rows(0)("et_tipork").ToString = "S" Or _
               Me.oCleBoll.dttET.Rows(0)("et_tipork").ToString = "T" Or Me.oCleBoll.dttET.Rows(0)("et_tipork").ToString = "U" Or _
               Me.oCleBoll.dttET.Rows(0)("et_tipork").ToString = "Z" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776115501182000, "Funzione non disponibile per questo tipo di documento"))
                Exit Sub
            End If
            ' The fields are separated by semicolons. The series is padded to at least one
            ' character. Number and account are zero-padded, then cut to their last 9 digits, so
            ' 123 becomes "000000123". The date is formatted dd/MM/yyyy and right-aligned in 10
            ' characters. Fixed placeholder fields follow. The last field is "4" for types D, K, £
            ' and (, and "2" for every other type.
            strPar = "APRI;" & Me.oCleBoll.dttET.Rows(0)("et_tipork").ToString & ";" & Me.edAnnoDoc.Text & ";" & Me.edSerieDoc.Text.PadRight(1) & _
                     ";" & Microsoft.VisualBasic.Right(NTSCInt(Me.edNumDoc.Text).ToString.PadLeft(9, "0"c), 9) & _
                     ";" & Microsoft.VisualBasic.Right(NTSCInt(Me.oCleBoll.dttET.Rows(0)("et_conto")).ToString.PadLeft(9, "0"c), 9) & _
                     ";" & Microsoft.VisualBasic.Right("          " & NTSCDate(Me.edet_datdoc.Text).ToString("dd/MM/yyyy"), 10) & ";000000000;0000;0000; ;000000000;0000;" & _
                     Microsoft.VisualBasic.IIf(Me.oCleBoll.dttET.Rows(0)("et_tipork").ToString = "D" Or _
                                                Me.oCleBoll.dttET.Rows(0)("et_tipork").ToString = "K" Or _
                                                Me.oCleBoll.dttET.Rows(0)("et_tipork").ToString = "£" Or _
                                                Me.oCleBoll.dttET.Rows(0)("et_tipork").ToString = "(", "4", "2").ToString
            oMenu.RunChild("BS__FLDO", "CLS__FLDO", oApp.Tr(Me, 128154847220982619, "Navigazione Documentale"), DittaCorrente, "", "", Nothing, strPar, True, True)
        Catch Err As Exception
            GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
    Public Overridable Sub tlbImportaPVR_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImportaPVR.ItemClick
        Dim strPar As String = ""
        Try
            ' Only documents of type L may use this import.
            If Not Me.oCleBoll.dttET.Rows(0)("et_tipork").ToString = "L" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128689831454531250, "Funzione utilizzabile solo con 'Fatture immediate ricevute'!"))
                Exit Sub
            End If
            ' A blank or whitespace-only answer changes nothing.
            strPar = oApp.InputBoxNew(oApp.Tr(Me, 128689831802812500, "Inserire L'identificativo PVR completo."), "")
            If strPar.Trim.Length > 0 Then
                strPar = strPar.Trim
                ' et_andescr2 keeps only the first 30 characters of the trimmed identifier, while
                ' et_anindir stores the whole trimmed value.
                Me.oCleBoll.dttET.Rows(0)("et_andescr2") = Microsoft.VisualBasic.Left(strPar, 30)
                Me.oCleBoll.dttET.Rows(0)("et_anindir") = strPar

            End If

        Catch Err As Exception
            GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbRettificaTotdoc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRettificaTotdoc.ItemClick
        Dim nTipo As Integer = 0
        Dim dVal As Decimal = 0
        Dim oFrmTotdoc As FRMVERTTD = Nothing

        Try
            ' The check uses the type combo's selected value, not the header row.
            If Me.cbTipoDoc.SelectedValue = "T" Or Me.cbTipoDoc.SelectedValue = "I" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128687225445937500, "Funzionalità non disponibile su documenti di tipo 'Carico di produzione' e 'Riemissione Ricevute fiscali'."))
                Exit Sub
            End If
            ' The last edited control is validated and the document saved before the dialog opens.
            ' If the save fails the handler stops, so the adjustment always starts from a saved
            ' document.
            Me.ValidaLastControl()
            If Not Me.oCleBoll.RecordSalva(Me.dcBollRighe.Position, False, Nothing) Then Exit Sub
            ' Switches the tab control to its third page (index 2).
            DirectCast(Me.tsBoll, DevExpress.XtraTab.XtraTabControl).SelectedTabPageIndex = 2

            'Rett. totdoc
            oFrmTotdoc = Me.NTSNewFormModal("FRMVERTTD")
            oFrmTotdoc.Init(oMenu, Nothing, DittaCorrente, Nothing)
            oFrmTotdoc.oCleBoll = Me.oCleBoll
            ' When the currency code is 0 the label shows the domestic total (et_totdoc).
            ' Otherwise it shows the currency total (et_totdocv).
            oFrmTotdoc.lbAttuale.Text = oApp.Tr(Me, 128687238887656250, "Totale documento |" & Microsoft.VisualBasic.IIf(NTSCInt(Me.edEt_valuta.Text) = 0, Me.edEt_totdoc.Text, Me.edEt_totdocv.Text).ToString & _
                                        "| - valuta |" & Me.edEt_valuta.Text & "|")
            oFrmTotdoc.ShowDialog()
            ' Closing the dialog without confirming leaves the document untouched.
            If Not oFrmTotdoc.bOk Then Exit Sub
            ' dVal becomes the new target total, whichever option is chosen. With 'becomes', the
            ' typed value is used as entered.
            If oFrmTotdoc.opDiventi.Checked Then
                nTipo = 0
                dVal = NTSCDec(oFrmTotdoc.edDiventi.Text)
            End If
            ' A percentage reduction is rounded to the currency's decimals. For example, a total
            ' of 200.00 with 10 entered gives 200 - 200 * 0.10 = 180.00.
            If oFrmTotdoc.opDiminuiscaDel.Checked Then
                nTipo = 1
                If NTSCInt(Me.edEt_valuta.Text) <> 0 Then
                    dVal = ArrDbl(NTSCDec(Me.edEt_totdocv.Text) - (NTSCDec(Me.edEt_totdocv.Text) * (NTSCDec(oFrmTotdoc.edDiminuiscaDel.Text) / 100)), Me.oMenu.TrovaNdec(NTSCInt(Me.edEt_valuta.Text)))
                Else
                    dVal = ArrDbl(NTSCDec(Me.edEt_totdoc.Text) - (NTSCDec(Me.edEt_totdoc.Text) * (NTSCDec(oFrmTotdoc.edDiminuiscaDel.Text) / 100)), Me.oMenu.TrovaNdec(0))
                End If
            End If
            ' An absolute reduction is subtracted without rounding. For example, a total of 200
            ' with 15 entered gives 185.
            If oFrmTotdoc.opDiminuiscaDi.Checked Then
                nTipo = 2
                If NTSCInt(Me.edEt_valuta.Text) <> 0 Then
                    dVal = NTSCDec(Me.edEt_totdocv.Text) - NTSCDec(oFrmTotdoc.edDiminuiscaDi.Text)
                Else
                    dVal = NTSCDec(Me.edEt_totdoc.Text) - NTSCDec(oFrmTotdoc.edDiminuiscaDi.Text)
                End If
            End If

            ' A target of 0 cancels the adjustment. This happens when no option is checked, when
            ' 'becomes' is 0, or when the reduction equals the whole total.
            If dVal = 0 Then Exit Sub
            Me.oCleBoll.RettificaTotdoc(dVal)

        Catch Err As Exception
            GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            ' The dialog is disposed on every exit path, including the early Exit Sub returns
            ' after it was created.
            If Not oFrmTotdoc Is Nothing Then oFrmTotdoc.Dispose()
            oFrmTotdoc = Nothing
        End Try
    End Sub

    Public Overridable Sub tlbRicalcPrzScnPro_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicalcPrzScnPro.ItemClick
        Dim oPar As New CLE__CLDP

        Try

            ' The program name tells the child form which caller opened it.
            oPar.strNomProg = "BSVEBOLL"
            ' Opens the child form modally-style through RunChild with oPar. The child confirms
            ' the recalculation by setting bPar1.
            oMenu.RunChild("SytaVan", "FRMMGRICA", "", DittaCorrente, "", "BNMGDOCU", oPar, "", True, True)
            If oPar.bPar1 Then
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
                ' The current grid row is passed to the recalculation, and the wait cursor shows
                ' while it runs.
                CType(Me.oCleBoll, CLEVEBOLL).RicalcolaCondizioniDocumento(Me.grvRighe.NTSGetCurrentDataRow)
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            End If

        Catch Err As Exception
            GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

#Region " Toolbar form"

    Public Overridable Sub tlbSchedatrasporto_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSchedatrasporto.ItemClick
        Try
            ' The transport sheet opens only if CheckAperturaSchetrasp allows it. Both flags are
            ' passed as False, matching the False passed to ApriSchedaTrasp.
            If Not Me.oCleBoll.CheckAperturaSchetrasp(False, False) Then Exit Sub

            Me.ApriSchedaTrasp(False)

        Catch Err As Exception
            GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    '''''' toolbar SKYPE ''''''
    Public Overridable Sub tlbSkype_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSkype.ItemClick
        Dim oPar As New CLE__CLDP

        Try
            ' With no account (0 or non-numeric text), nothing is opened.
            If NTSCInt(Me.edEt_conto.Text) = 0 Then Exit Sub

            ' The child receives "C" in strPar1 and the account number in dPar1.
            oPar.strPar1 = "C"
            oPar.dPar1 = NTSCInt(Me.edEt_conto.Text)
            oMenu.RunChild("SytaVan", "FRM__SKYP", "", DittaCorrente, "", "BN__SKYP", oPar, "", False, True)

        Catch Err As Exception
            GestError(Err, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

#End Region

End Class
