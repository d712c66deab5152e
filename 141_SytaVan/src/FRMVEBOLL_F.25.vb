' Implements toolbar actions of a document-entry form that all work on the loaded document through
' the shared oCleBoll entity, whose dttET.Rows(0) holds the document header. The actions are:
' changing type, year, series and number of a new document; opening document navigation; adjusting
' the document total; recalculating price and discount conditions; and opening the transport
' sheet. Several handlers first save the current row with oCleBoll.RecordSalva. They then open a
' modal form, read the user's choices from it, call an oCleBoll method and refresh the form's
' controls. Exceptions go to GestError, and the modal forms are disposed in Finally blocks.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraBars
Imports DevExpress.XtraTab
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Filtering

Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL

    'Dichiarazione oggetti specifici form - BEGIN
#Region " Codice generato da Progettazione Maschere "
#End Region

    ''' <summary>
    ''' Lets the user renumber a new document, or retype it, through the FRMVESEBO dialog, then
    ''' applies the change with CambiaNumdoc and recomputes whether the chosen number departs from
    ''' the progressive counter.
    ''' </summary>
    Public Overridable Sub tlbModifNumDoc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbModifNumDoc.ItemClick
        Dim dtb As DataTable = New DataTable
        Dim drwOrg As DataRow
        Dim nNewNum As Integer = 0
        Dim nNewAye As Integer = 0
        Dim sNewSerie As String = ""
        Dim sNewTipodoc As String = ""
        Dim sSoloSerie As String = ""
        Dim sTipoDocOrg As String = ""
        Dim sRet As String
        Dim frmAnn As FRMVESEBO = Nothing

        Try
            ' Renumbering is allowed only before the document is first saved.
            If Not oCleBoll.bNew Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128534121291752000, "Numero documento modificabile solo sui nuovi documenti"))
                Exit Sub
            End If
            ' The wait cursor covers the save of the current row; if RecordSalva fails, the
            ' Finally block still restores the default cursor.
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            'Controlli innescati dall'uscita dal cbo
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub
            Cursor = System.Windows.Forms.Cursors.Default
            ' A result of "?" means no fixed series is configured for this document type. A blank
            ' result is turned into " ", so it still counts as a fixed series and locks the series
            ' field below.
            sSoloSerie = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "OpzioniDocUt", ".", "SoloSerie", "?", cbTipoDoc.SelectedValue.ToString, "?")
            If sSoloSerie = "" Then sSoloSerie = " "
            ' The entity's RemoteEvent is routed to the dialog only while it is shown, and the
            ' handler is detached again right after ShowDialog returns.
            frmAnn = NTSNewFormModal("FRMVESEBO")
            frmAnn.Init(oMenu, Nothing, DittaCorrente, Nothing)
            AddHandler oCleBoll.RemoteEvent, AddressOf frmAnn.GestisciEventiEntity
            frmAnn.oCleBoll = oCleBoll
            frmAnn.Text = oApp.Tr(Me, 128776115436716000, "Cambia tipo/numero documento")
            ' The type list is copied row by row into a separate table, so the dialog combo's
            ' selection does not move the form's own cbTipoDoc binding.
            dtb = cbTipoDoc.DataSource.Clone
            For Each drwOrg In cbTipoDoc.DataSource.Rows
                dtb.ImportRow(drwOrg)
            Next
            frmAnn.cbTipo.DataSource = dtb
            frmAnn.cbTipo.ValueMember = cbTipoDoc.ValueMember
            frmAnn.cbTipo.DisplayMember = cbTipoDoc.DisplayMember
            frmAnn.cbTipo.SelectedValue = cbTipoDoc.SelectedValue
            frmAnn.edAnno.Text = edAnnoDoc.Text

            If sSoloSerie <> "?" Then
                frmAnn.edSerie.Text = sSoloSerie
                frmAnn.edSerie.Enabled = False
            Else
                frmAnn.edSerie.Text = edSerieDoc.Text
            End If

            ' Only documents of type B, A, C, F or S may change type; for every other type the
            ' dialog lets the user edit only year, series and number.
            If cbTipoDoc.SelectedValue <> "B" And cbTipoDoc.SelectedValue <> "A" And cbTipoDoc.SelectedValue <> "C" And cbTipoDoc.SelectedValue <> "F" And cbTipoDoc.SelectedValue <> "S" Then
                frmAnn.cbTipo.Enabled = False
            End If

            frmAnn.ShowDialog()
            RemoveHandler oCleBoll.RemoteEvent, AddressOf frmAnn.GestisciEventiEntity
            ' A cancelled dialog, or any empty type or series or a zero year or number, ends the
            ' action silently without changing anything.
            If Not frmAnn.bOk Then Exit Sub
            nNewAye = NTSCInt(frmAnn.edAnno.Text)
            sNewSerie = frmAnn.edSerie.Text.ToUpper
            nNewNum = NTSCInt(frmAnn.edNumero.Text)
            sNewTipodoc = frmAnn.cbTipo.SelectedValue
            If sNewTipodoc = "" Then Exit Sub
            If nNewAye = 0 Then Exit Sub
            If sNewSerie = "" Then Exit Sub
            If nNewNum = 0 Then Exit Sub

            ' The type rules are checked again on the returned value, because the dialog's type
            ' combo can still be changed when it is enabled.
            If cbTipoDoc.SelectedValue <> "B" And cbTipoDoc.SelectedValue <> "A" And cbTipoDoc.SelectedValue <> "C" And cbTipoDoc.SelectedValue <> "F" And cbTipoDoc.SelectedValue <> "S" Then
                'Se origine non è corrispettivo, F logigo, ricevuta fiscale(B), Bolla (A), Ft. ric. fiscale(S), il tipo doc deve rimanere invariato.
                If sNewTipodoc <> cbTipoDoc.SelectedValue Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128660293527343750, "Per questo documento è possibile solo modificare anno/serie/numero, ma non il tipo."))
                    Exit Sub
                End If
            Else
                If sNewTipodoc <> "B" And sNewTipodoc <> "A" And sNewTipodoc <> "C" And sNewTipodoc <> "F" And sNewTipodoc <> "S" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128660293967968750, "Il tipo di documento di destinazione deve essere uno dei seguenti: 'DDT emesso', 'Fattura immed. emessa', 'Corrispettivo', 'Ricevuta fiscale' o 'Fatt. ricevuta fiscale'."))
                    Exit Sub
                End If
            End If

            ' Together with the comparison against the saved header that follows, this exits when
            ' the user left type, number, series and year exactly as they were.
            If sNewTipodoc = "" And nNewNum = 0 And sNewSerie = "" And nNewAye = 0 Then Exit Sub
            'Controlli di congruenza  
            If sNewTipodoc = cbTipoDoc.SelectedValue And nNewNum = NTSCInt(oCleBoll.dttET.Rows(0)("et_numdoc")) And sNewSerie = NTSCStr(oCleBoll.dttET.Rows(0)("et_serie")) And nNewAye = NTSCInt(oCleBoll.dttET.Rows(0)("et_anno")) Then Exit Sub


            ' CambiaNumdoc applies the new values to dsBoll; if it returns False, the form
            ' controls keep their old values.
            If Not oCleBoll.CambiaNumdoc(dsBoll, sNewTipodoc, nNewNum, sNewSerie, nNewAye, True, String.Empty) Then Exit Sub


            ' A type change also updates GctlTipoDoc and reapplies the control rules, because
            ' enabled fields depend on the document type.
            If sNewTipodoc <> "" And sNewTipodoc <> cbTipoDoc.SelectedValue Then
                cbTipoDoc.SelectedValue = sNewTipodoc
                GctlTipoDoc = sNewTipodoc
                GctlSetRoules()
            End If
            edAnnoDoc.Text = nNewAye.ToString
            edSerieDoc.Text = sNewSerie
            edNumDoc.Text = nNewNum.ToString

            sTipoDocOrg = cbTipoDoc.SelectedValue
            Select Case cbTipoDoc.SelectedValue
                Case "A", "D", "E", "N", "£"
                    sTipoDocOrg = "A"
                Case "B"
                    sTipoDocOrg = "B"
                Case "C"
                    sTipoDocOrg = "C"
                Case "M"
                    sTipoDocOrg = "M"
                Case "Z"
                    sTipoDocOrg = "Z"
                Case "L", "K", "J", "("
                    sTipoDocOrg = "L"
                Case "W"
                    sTipoDocOrg = "W"
                Case "T"
                    sTipoDocOrg = "T"
                Case "U"
                    sTipoDocOrg = "U"
                Case "F", "I"
                    sTipoDocOrg = "F"
                Case "S"
                    sTipoDocOrg = "S"
            End Select
            ' Flags the progressive as changed when the chosen number differs from the counter
            ' value; e.g. LegNuma returning 15 while the user chose 12 sets bProgrCambiato to
            ' True.
            If nNewNum <> oCleBoll.LegNuma(sTipoDocOrg, edSerieDoc.Text, NTSCInt(edAnnoDoc.Text)) Then
                oCleBoll.bProgrCambiato = True
            Else
                oCleBoll.bProgrCambiato = False
            End If
            ' The ckXx_przbol option stays available only for type B; for every other type it is
            ' disabled and cleared.
            If cbTipoDoc.SelectedValue = "B" Then
                GctlSetVisEnab(ckXx_przbol, False)
            Else
                ckXx_przbol.Enabled = False
                ckXx_przbol.Checked = False
            End If
        Catch ex As Exception
            sRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not frmAnn Is Nothing Then frmAnn.Dispose()
            frmAnn = Nothing
            Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Opens document navigation (BS__FLDO) on the current saved document, passing its key fields
    ''' as a semicolon-separated parameter string.
    ''' </summary>
    Public Overridable Sub tlbNavigazDoc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNavigazDoc.ItemClick
        Dim sParam As String = ""
        Try
            If oCleBoll.bNew Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128554237315694937, "Funzionalità non abilitata sui nuovi documenti"))
                Exit Sub
            End If
            ' Types F, I, P, S, T, U and Z are refused before the parameter string is built.
            If oCleBoll.dttET.Rows(0)("et_tipork").ToString = "F" Or _
            oCleBoll.dttET.Rows(0)("et_tipork").ToString = "I" Or _
            oCleBoll.dttET.Rows(0)("et_tipork").ToString = "P" Or _
            oCleBoll.dttET.Rows(0)("et_tipork").ToString = "S" Or _
            oCleBoll.dttET.Rows(0)("et_tipork").ToString = "T" Or _
            oCleBoll.dttET.Rows(0)("et_tipork").ToString = "U" Or _
            oCleBoll.dttET.Rows(0)("et_tipork").ToString = "Z" Then
                'non proseguo
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776115501182000, "Funzione non disponibile per questo tipo di documento"))
                Exit Sub
            End If


            ' Builds "APRI;type;year;series;number;account;date;…;mode". Number and account are
            ' zero-padded to 9 digits, e.g. 123 becomes "000000123". An empty series becomes one
            ' space. The date is right-aligned to 10 characters. The final field is "4" for types
            ' D, K, £ and (, otherwise "2".
            sParam = "APRI" & ";" & oCleBoll.dttET.Rows(0)("et_tipork").ToString & ";" & edAnnoDoc.Text & ";" & _
            edSerieDoc.Text.PadRight(1) & ";" & Microsoft.VisualBasic.Right(NTSCInt(edNumDoc.Text).ToString.PadLeft(9, "0"c), 9) & ";" & _
            Microsoft.VisualBasic.Right(NTSCInt(oCleBoll.dttET.Rows(0)("et_conto")).ToString.PadLeft(9, "0"c), 9) & ";" & _
            Microsoft.VisualBasic.Right("          " & NTSCDate(edet_datdoc.Text).ToString("dd/MM/yyyy"), 10) & ";" & _
            "000000000;0000;0000; ;000000000;0000;" & IIf(oCleBoll.dttET.Rows(0)("et_tipork").ToString = "D" Or oCleBoll.dttET.Rows(0)("et_tipork").ToString = "K" Or oCleBoll.dttET.Rows(0)("et_tipork").ToString = "£" Or oCleBoll.dttET.Rows(0)("et_tipork").ToString = "(", "4", "2").ToString

            oMenu.RunChild("BS__FLDO", "CLS__FLDO", oApp.Tr(Me, 128154847220982619, "Navigazione Documentale"), DittaCorrente, "", "", Nothing, sParam, True, True)
        Catch ex As Exception
            Dim sMsgErr As String
            sMsgErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    ''' <summary>
    ''' Adjusts the document total through the FRMVERTTD dialog, turning the chosen option into a
    ''' target total that is passed to RettificaTotdoc.
    ''' </summary>
    Public Overridable Sub tlbRettificaTotdoc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRettificaTotdoc.ItemClick
        Dim TipoModif As Integer = 0
        Dim ValModif As Decimal = 0
        Dim ee As FRMVERTTD = Nothing

        Try
            If cbTipoDoc.SelectedValue = "T" Or cbTipoDoc.SelectedValue = "I" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128687225445937500, "Funzionalità non disponibile su documenti di tipo 'Carico di produzione' e 'Riemissione Ricevute fiscali'."))
                Exit Sub
            End If
            'Controlli innescati dall'uscita dal cbo
            ValidaLastControl()
            ' The current row must save successfully before the total is adjusted; tab page 2 is
            ' then shown.
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub
            tsBoll.SelectedTabPageIndex = 2
            ee = NTSNewFormModal("FRMVERTTD")
            ee.Init(oMenu, Nothing, DittaCorrente, Nothing)
            ee.oCleBoll = oCleBoll
            ' The label shows the currency total (et_totdocv) when a currency code is set,
            ' otherwise the base total.
            ee.lbAttuale.Text = oApp.Tr(Me, 128687238887656250, "Totale documento |" & IIf(NTSCInt(edEt_valuta.Text) = 0, edEt_totdoc.Text, edEt_totdocv.Text).ToString & "| - valuta |" & edEt_valuta.Text & "|")
            ee.ShowDialog()
            If Not ee.bOk Then Exit Sub
            ' Option 0 takes the typed value as the new total as it stands.
            If ee.opDiventi.Checked = True Then
                TipoModif = 0
                ValModif = NTSCDec(ee.edDiventi.Text)
            End If
            ' Option 1 reduces by a percentage, rounded to the currency's decimals; e.g. total 200
            ' and 10 gives 200 − 20 = 180.
            If ee.opDiminuiscaDel.Checked = True Then
                TipoModif = 1
                If NTSCInt(edEt_valuta.Text) <> 0 Then
                    ValModif = ArrDbl(NTSCDec(edEt_totdocv.Text) - (NTSCDec(edEt_totdocv.Text) * (NTSCDec(ee.edDiminuiscaDel.Text) / 100)), oMenu.TrovaNdec(NTSCInt(edEt_valuta.Text)))
                Else
                    ValModif = ArrDbl(NTSCDec(edEt_totdoc.Text) - (NTSCDec(edEt_totdoc.Text) * (NTSCDec(ee.edDiminuiscaDel.Text) / 100)), oMenu.TrovaNdec(0))
                End If
            End If
            ' Option 2 subtracts a fixed amount without rounding; e.g. total 200 and 15 gives 185.
            If ee.opDiminuiscaDi.Checked = True Then
                TipoModif = 2
                If NTSCInt(edEt_valuta.Text) <> 0 Then
                    ValModif = NTSCDec(edEt_totdocv.Text) - (NTSCDec(ee.edDiminuiscaDi.Text))
                Else
                    ValModif = NTSCDec(edEt_totdoc.Text) - (NTSCDec(ee.edDiminuiscaDi.Text))
                End If
            End If
            ' A resulting target of zero leaves the total unchanged.
            If ValModif = 0 Then Exit Sub
            oCleBoll.RettificaTotdoc(ValModif)
        Catch ex As Exception
            Dim sRet As String
            Dim ctlPar As Object = Me
            sRet = GestError(ex, ctlPar, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not ee Is Nothing Then
                ee.Dispose()
            End If
            ee = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Runs FRMMGRICA for the program name BSVEBOLL and, when the child sets bPar1, recalculates
    ''' the document's price and discount conditions starting from the grid's current row.
    ''' </summary>
    Public Overridable Sub tlbRicalcPrzScnPro_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicalcPrzScnPro.ItemClick
        Dim cDp As New CLE__CLDP
        Try
            cDp.strNomProg = "BSVEBOLL"
            oMenu.RunChild("SytaVan", "FRMMGRICA", "", DittaCorrente, "", "BNMGDOCU", cDp, "", True, True)
            If cDp.bPar1 Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                oCleBoll.RicalcolaCondizioniDocumento(grvRighe.NTSGetCurrentDataRow)
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            End If
        Catch ex As Exception
            Dim sNomeMetodo As String
            Dim ctlPar As Object = Me
            sNomeMetodo = GestError(ex, ctlPar, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


#Region " Schede Trasporto e cassette gas "

    ''' <summary>
    ''' Opens the transport sheet only when CheckAperturaSchetrasp allows it for the current
    ''' document.
    ''' </summary>
    Public Overridable Sub tlbSchedatrasporto_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSchedatrasporto.ItemClick
        Dim sNomeMetodo As String

        Try
            If Not oCleBoll.CheckAperturaSchetrasp(False, False) Then Exit Sub

            ApriSchedaTrasp(False)
        Catch ex As Exception
            sNomeMetodo = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region


End Class
