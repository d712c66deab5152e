' Toolbar handlers for the document form: they print, print to screen, print to PDF, print labels,
' send e-mail, drive the cash register and open configuration windows. The print-style handlers
' follow the same sequence. First they guard against having no document. Then they either save the
' document through Salva, or, without save rights, compute strLastPrezzoInbolla from the header or
' the current SEDOC row. Next they print, then either reset the form through RipristinaInterfaccia
' or keep the document open. Finally they create the production load when bCreaCarProd is set, or
' otherwise start a new document when tlbSalvanuovo is checked. State is shared through oCleBoll,
' dsBoll, dsSedo with its cursor dcSedo, and the form-level strLastPrezzoInbolla and bCreaCarProd.
Imports Bnxxsoci
Imports Bnxxmodd
Imports Bn__std
Imports Bnmgdocu
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports DevExpress.Utils
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils.Frames
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports Bnxxflex
Imports DevExpress.Data
Imports System.Data.Common
Imports Bnorgsor
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid

Partial Public Class FRMVEBOLL
    Inherits SytaVan.FRM__CHIL

#Region "Variables and Const declarations"

#End Region

#Region "Interfaccia Utente"

    ''' <summary>
    ''' The value of bNoDatValDistinta at entry is restored in Finally, so any change made by the
    ''' dialog or by the quantity copy-back does not outlive this click, including on early exits
    ''' and errors.
    ''' </summary>
    Public Overridable Sub tlbDettaglioTCO_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDettaglioTCO.ItemClick
        Dim SaveNoDatVal As Boolean = oCleBoll.bNoDatValDistinta
        Try
            If Not oCleBoll.bModTCO Then Exit Sub
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            ' When the row has no article code yet, or focus is still on the article column,
            ' ValidaLastControl commits the pending edit first, so the code read on the next line
            ' is the one the user typed.
            If CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_codart")).Trim = "" OrElse grvRighe.FocusedColumn Is ec_codart Then ValidaLastControl()
            oCleBoll.GetMemDttArti(CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_codart")))
            ' An empty dttArti means no article was found for the code, and the handler ends
            ' without a message.
            If oCleBoll.dttArti.Rows.Count = 0 Then Exit Sub

            ' A zero ar_codtagl refuses the detail dialog with the message shown.
            If CLN__STD.NTSCInt(oCleBoll.dttArti.Rows(0).Item("ar_codtagl")) = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128716713542669829, String.Format("Attenzione!{0}Articolo non gestito a Taglie e Colori.", vbCrLf)))
                Exit Sub
            End If
            ' Focus is moved off the quantity column before the dialog opens on the same row.
            If grvRighe.FocusedColumn.Name = "ec_quant" Then
                grvRighe.NTSMoveNextColunn()
            End If

            ' The dialog gets the same entity, row and dataset as this form; the Using block
            ' disposes it. Only after it closes are the quantities copied back into the current
            ' row and the grid redrawn by GestisciGrigliaTCO.
            Using obj As FRMVEDQTA = NTSNewFormModal("FRMVEDQTA")
                obj.Init(oMenu, Nothing, DittaCorrente, Nothing)
                obj.InitEntity(oCleBoll, grvRighe.NTSGetCurrentDataRow)
                obj.dsBoll = dsBoll
                obj.bVisDoc = False
                obj.ShowDialog()
            End Using
            oCleBoll.RiportaQtaDaDettaglioTCO(grvRighe.NTSGetCurrentDataRow)
            GestisciGrigliaTCO()

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            oCleBoll.bNoDatValDistinta = SaveNoDatVal
        End Try

    End Sub
    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Dim bNewLoc As Boolean = False
        Try
            ' Nothing to print when there are no call parameters, the edit tab is hidden and the
            ' list has no current row.
            If oCallParams Is Nothing AndAlso Not tsBoll.Visible AndAlso grvSedoc.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            If Not AllowStampaEtichetteAutomatica() Then Exit Sub
            ' A new document must be saved before printing, so without save rights printing is
            ' refused.
            If Not tlbSalva.Enabled And oCleBoll.bNew Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776115307634000, "Impossibile stampare un nuovo documento non possedendo i privilegi di salvataggio."))
                Exit Sub
            End If

            ' The new-document state is captured before Salva runs, so the later save-and-new step
            ' still knows the document started as new.
            bNewLoc = oCleBoll.bNew
            If tlbSalva.Enabled Then
                ' The empty Then branch prints a new document of type F that IsRFsalvabile rejects
                ' without saving it. Every other document is saved first, and a False result from
                ' Salva cancels the print.
                If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "F" And oCleBoll.bNew = True And Not oCleBoll.IsRFsalvabile Then
                Else
                    If Not Salva(-1, False) Then Exit Sub
                End If
            Else
                ' Without save rights nothing is saved; the price setting comes from et_tipobf of
                ' the edited header when no SEDOC table is loaded, otherwise from tm_tipobf of the
                ' row at dcSedo.Position, always with 4 as the second argument.
                If dsSedo Is Nothing OrElse Not dsSedo.Tables.Contains("SEDOC") Then
                    strLastPrezzoInbolla = oCleBoll.GetStaPrezzScoList(NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_tipobf")), 4)
                Else
                    strLastPrezzoInbolla = oCleBoll.GetStaPrezzScoList(NTSCInt(dsSedo.Tables("SEDOC").Rows(dcSedo.Position).Item("tm_tipobf")), 4)
                End If
            End If

            ' tlbStampaVideo runs the same sequence but passes 0 here.
            Stampa(1)

            ' The form is reset when the document is not to be reopened or the home panel is
            ' showing; otherwise it stays open with ckEt_proforma locked.
            If Not CheckRiapriDocSuSalva() OrElse pnHome.Visible = True Then
                RipristinaInterfaccia()
            Else
                ckEt_proforma.Enabled = False
            End If

            ''SE E PREVISTO CODICE CREARE IL CARICO PROUZIONE CONTABILE
            If bCreaCarProd Then
                CreaCaricoProduzione()
            Else
                ' A fresh document is started only if this one was new before saving and
                ' tlbSalvanuovo is checked.
                If bNewLoc And tlbSalvanuovo.Checked Then
                    tlbNuovo_ItemClick(tlbNuovo, Nothing)
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Dim bNewLoc As Boolean = False
        Try
            If oCallParams Is Nothing AndAlso Not tsBoll.Visible AndAlso grvSedoc.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            If Not AllowStampaEtichetteAutomatica() Then Exit Sub
            If Not tlbSalva.Enabled And oCleBoll.bNew Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776115324170000, "Impossibile stampare un nuovo documento non possedendo i privilegi di salvataggio."))
                Exit Sub
            End If

            bNewLoc = oCleBoll.bNew
            If tlbSalva.Enabled Then
                If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "F" And oCleBoll.bNew = True And Not oCleBoll.IsRFsalvabile Then
                Else
                    If Not Salva(-1, False) Then Exit Sub
                End If
            Else
                If dsSedo Is Nothing OrElse Not dsSedo.Tables.Contains("SEDOC") Then
                    strLastPrezzoInbolla = oCleBoll.GetStaPrezzScoList(NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_tipobf")), 4)
                Else
                    strLastPrezzoInbolla = oCleBoll.GetStaPrezzScoList(NTSCInt(dsSedo.Tables("SEDOC").Rows(dcSedo.Position).Item("tm_tipobf")), 4)
                End If
            End If

            Stampa(0)

            If Not CheckRiapriDocSuSalva() OrElse pnHome.Visible = True Then
                RipristinaInterfaccia()
                ' After the reset, every handle in oMenu.lReportsForm is brought to the foreground
                ' so the report windows opened by Stampa(0) are not left behind this form.
                For Each nCurrForm As Integer In oMenu.lReportsForm
                    SetForegroundWindow(nCurrForm)
                Next
            Else
                ckEt_proforma.Enabled = False
            End If

            ''SE E PREVISTO CODICE CREARE IL CARICO PROUZIONE CONTABILE
            If bCreaCarProd Then
                CreaCaricoProduzione()
            Else
                If bNewLoc And tlbSalvanuovo.Checked Then
                    tlbNuovo_ItemClick(tlbNuovo, Nothing)
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub tlbStampaPdf_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaPdf.ItemClick
        Dim oParAbbPdf As CLE__CLDP = Nothing
        Dim strNomeReportPDFSenzaEstensione As String = ""
        Dim strFiltro As String = ""
        Dim strTipoWing As String = ""
        Dim strCondPdf As String = ""
        Dim dttRepStampPdf As New DataTable
        Dim strNomeRepTrovato As String = ""
        Dim nSelStaPrzz As Integer = 0
        Dim bNewLoc As Boolean = False
        Dim oDttArgsRepPdf As New DataTable
        Try
            If oCallParams Is Nothing AndAlso Not tsBoll.Visible AndAlso grvSedoc.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            ' Unlike the other print handlers, the save-rights check applies only while the edit
            ' tab tsBoll is visible; from the list nothing is saved.
            If tsBoll.Visible AndAlso Not tlbSalva.Enabled AndAlso oCleBoll.bNew Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776115344762000, "Attenzione!" & vbCrLf & "Impossibile stampare un nuovo documento non possedendo i privilegi di salvataggio."))
                Exit Sub
            End If
            If tsBoll.Visible Then
                bNewLoc = oCleBoll.bNew
                If tlbSalva.Enabled Then
                    If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "F" AndAlso oCleBoll.bNew = True AndAlso Not oCleBoll.IsRFsalvabile() Then
                    Else
                        If Not Salva(-1, False) Then Exit Sub
                    End If
                End If
            Else
                If dsSedo Is Nothing OrElse Not dsSedo.Tables.Contains("SEDOC") Then
                    strLastPrezzoInbolla = oCleBoll.GetStaPrezzScoList(NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_tipobf")), 4)
                Else
                    strLastPrezzoInbolla = oCleBoll.GetStaPrezzScoList(NTSCInt(dsSedo.Tables("SEDOC").Rows(dcSedo.Position).Item("tm_tipobf")), 4)
                End If
            End If
            ' In list mode, if no row is flagged xx_selzoom = 'S', the row at dcSedo.Position is
            ' flagged so at least one document is selected. AcceptChanges keeps the flag from
            ' showing as a pending edit.
            If Not tsBoll.Visible Then
                If Not dsSedo Is Nothing AndAlso
                 Not dsSedo.Tables("SEDOC") Is Nothing AndAlso
                 dsSedo.Tables("SEDOC").Rows.Count > 0 AndAlso
                 dsSedo.Tables("SEDOC").Select("xx_selzoom = 'S'").Length = 0 Then
                    dsSedo.Tables("SEDOC").Rows(dcSedo.Position).Item("xx_selzoom") = "S"
                End If
                dsSedo.Tables("SEDOC").AcceptChanges()
                If dsSedo.Tables("SEDOC").Rows.Count = 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 444791222114843801, "Attenzione!" & vbCrLf & "Non esistono Documenti da stampare."))
                    Exit Sub
                Else
                    ' RitornaDataTablePerStampaSuReport receives the key of the document (type,
                    ' year, series, number) together with oDttArgsRepPdf, whose first row is used
                    ' later; a False result cancels the PDF.
                    With dsSedo.Tables("SEDOC").Rows(dcSedo.Position)
                        If Not oCleBoll.RitornaDataTablePerStampaSuReport(NTSCStr(.Item("tm_tipork")), NTSCInt(.Item("tm_anno")), NTSCStr(.Item("tm_serie")), NTSCInt(.Item("tm_numdoc")), oDttArgsRepPdf) Then Exit Sub
                    End With
                End If
            Else
                With dsBoll.Tables("TESTA").Rows(0)
                    If Not oCleBoll.RitornaDataTablePerStampaSuReport(NTSCStr(.Item("et_tipork")), NTSCInt(.Item("et_anno")), NTSCStr(.Item("et_serie")), NTSCInt(.Item("et_numdoc")), oDttArgsRepPdf) Then Exit Sub
                End With
            End If
            ' In edit mode the condition comes from the edited document; in list mode it comes
            ' from all flagged rows together, or from the first row of oDttArgsRepPdf.
            If tsBoll.Visible Then
                strCondPdf = oCleBoll.GetQueryStampaPdf()
            Else
                If dsSedo.Tables("SEDOC").Select("xx_selzoom = 'S'").Length > 0 Then
                    strCondPdf = oCleBoll.GetQueryStampaPdfNewMultiSel(dsSedo.Tables("SEDOC").Select("xx_selzoom = 'S'"))
                Else
                    strCondPdf = oCleBoll.GetQueryStampaPdfNew(oDttArgsRepPdf.Rows(0))
                End If
            End If

            ' The same string serves as both report name and condition, so an empty query result
            ' ends the handler on the next check.
            strNomeReportPDFSenzaEstensione = strCondPdf

            If strCondPdf = "" Or strNomeReportPDFSenzaEstensione = "" Then Exit Sub

            'CREO ROSA DI PARAMETRI X LA FRMPDGENP
            oParAbbPdf = oCleBoll.GetOParStampaPDF(Me, strNomeReportPDFSenzaEstensione, strCondPdf, oDttArgsRepPdf, strLastPrezzoInbolla, edEt_riferim.Text, cbTipoDoc.SelectedValue)
            ' A Nothing result means the parameters for FRMPDGENP could not be built, and printing
            ' is cancelled.
            If oParAbbPdf Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 131339527347893781, "Attenzione!" & vbCrLf & "Errore durante il reperimento dei parametri di stampa." & vbCrLf & "Stampa annullata."))
                Exit Sub
            End If
            ' Each flagged row of type B whose key (tipork, anno, serie, numdoc) already appears
            ' in ctlPar2 gets its own PREZZOINBOLLA row, computed from that row's tm_tipobf and
            ' tm_przstp. Each document therefore carries its own price option; flagged rows absent
            ' from ctlPar2 fall into the empty Then and are skipped.
            If Not tsBoll.Visible AndAlso dsSedo.Tables("SEDOC").Select("xx_selzoom = 'S'").Length > 0 Then
                For Each drWhere As DataRow In dsSedo.Tables("SEDOC").Select("xx_selzoom = 'S' and tm_tipork = 'B'") 'Tento di percorrere il mio elenco dei selezionati, escludo gli ordini
                    If oParAbbPdf.ctlPar2.Select("tipork = " & CStrSQL(NTSCStr(drWhere.Item("tm_tipork"))) _
                                       & " and anno = " & NTSCInt(drWhere.Item("tm_anno")) _
                                       & " and serie = " & CStrSQL(NTSCStr(drWhere.Item("tm_serie"))) _
                                       & " and numdoc = " & NTSCInt(drWhere.Item("tm_numdoc"))).Length = 0 Then
                    Else
                        strLastPrezzoInbolla = oCleBoll.GetStaPrezzScoList(NTSCInt(drWhere.Item("tm_tipobf")), NTSCInt(drWhere.Item("tm_przstp")))
                        oParAbbPdf.ctlPar2.Rows.Add("PREZZOINBOLLA", Nothing, strLastPrezzoInbolla, Nothing, NTSCStr(drWhere.Item("tm_tipork")), NTSCInt(drWhere.Item("tm_anno")), NTSCStr(drWhere.Item("tm_serie")), NTSCInt(drWhere.Item("tm_numdoc")))
                    End If
                Next
                oParAbbPdf.ctlPar2.AcceptChanges()
            End If
            ' The bPar4 and bPar5 flags read afterwards on this same oParAbbPdf object decide
            ' which label printing follows.
            oMenu.RunChild("SytaVan", "FRMPDGENP", "", DittaCorrente, "", "BNPDGENP", oParAbbPdf, "", True, True)

            ''STAMPA ETICHETTE x la singola ETICHETTA
            If oParAbbPdf.bPar4 Then
                If AllowStampaEtichetteAutomatica() Then
                    Stampa(1)
                End If
            ElseIf oParAbbPdf.bPar5 AndAlso tlbStampaEtichetteFinale.Checked Then
                ApriEtichette(1)
            End If
            ' In list mode the selection flags are cleared and the handler ends there, so the
            ' reset, production-load and save-and-new steps apply only to the edited document.
            If Not tsBoll.Visible Then
                For Each drWhere As DataRow In dsSedo.Tables("SEDOC").Select("xx_selzoom = 'S'") 'tolgo il flag selezionato
                    drWhere.Item("xx_selzoom") = "N"
                Next
                Exit Sub
            End If

            ' When the document is not reopened, the production load is created and the handler
            ' returns, so save-and-new and the reopen step below are skipped on that path.
            If Not CheckRiapriDocSuSalva() Then
                RipristinaInterfaccia()
                ''SE E PREVISTO CODICE CREARE IL CARICO PROUZIONE CONTABILE
                If bCreaCarProd Then CreaCaricoProduzione()
                Exit Sub
            Else
                ckEt_proforma.Enabled = False
            End If

            ''SE E PREVISTO CODICE CREARE IL CARICO PROUZIONE CONTABILE
            If bCreaCarProd Then
                CreaCaricoProduzione()
            Else
                If bNewLoc AndAlso tlbSalvanuovo.Checked Then
                    tlbNuovo_ItemClick(tlbNuovo, Nothing)
                End If
            End If

            If tsBoll.Visible Then
                ' And binds tighter than OrElse: the document is reopened when bRiapriDocSuSalva
                ' is 1 and tlbRiapriDopoSalva is checked, or when it is -1 whatever the button.
                ' For example, 1 with the button unchecked gives no reopen.
                If oCleBoll.bRiapriDocSuSalva = 1 AndAlso tlbRiapriDopoSalva.Checked OrElse oCleBoll.bRiapriDocSuSalva = -1 Then
                    oCleBoll.ApriDataSetAllole(dsBoll.Tables("TESTA").Rows(0))
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' The argument table is cleared and disposed on every path, including each early Exit
            ' Sub.
            oDttArgsRepPdf.Clear()
            oDttArgsRepPdf.Dispose()
        End Try
    End Sub
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help is reached by sending an F1 keystroke to the focused window.
        SendKeys.Send("{F1}")
    End Sub
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' bInClosing is reset whether or not Close raised an error.
            bInClosing = False
        End Try
    End Sub

    Public Overridable Sub tlbEmail_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEmail.ItemClick
        Dim oCldp As New CLE__CLDP

        Try
            ' The console receives the document key: type and series in strPar2 and strPar3, year
            ' and number in dPar1 and dPar2.
            oCldp.strPar2 = NTSCStr(dsBoll.Tables("TESTA").Rows(0).Item("et_tipork"))
            oCldp.strPar3 = NTSCStr(dsBoll.Tables("TESTA").Rows(0).Item("et_serie"))
            oCldp.dPar1 = NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_anno"))
            oCldp.dPar2 = NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_numdoc"))

            oMenu.RunChild("SYTAVAN", "FRMEMCMAI", oApp.Tr(Me, 129048215400020161, "Console e-mail"), DittaCorrente, "", "BNEMCMAI", oCldp, "", False, False)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbSalvanuovo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalvanuovo.ItemClick
        Try
            ' Save-and-new and reopen-after-save exclude each other: checking tlbSalvanuovo
            ' unchecks and disables tlbRiapriDopoSalva, and unchecking hands the button back to
            ' GctlSetVisEnab.
            If tlbSalvanuovo.Checked Then
                tlbRiapriDopoSalva.Checked = False
                tlbRiapriDopoSalva.Enabled = False
            Else
                GctlSetVisEnab(tlbRiapriDopoSalva, False)
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub tlbStampaEtichette_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaEtichette.ItemClick
        Dim bNewLoc As Boolean = False
        Try
            If oCallParams Is Nothing AndAlso Not tsBoll.Visible AndAlso grvSedoc.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            ' The label parameters are read per document type (et_tipork) with default "0". Val
            ' returns 0 for the default or for non-numeric text, so in either case printing is
            ' refused before anything is saved.
            If Val(oMenu.GetSettingBus("BSMGETTE", "IMPOST_ETICHETTE", ".", "Imp_Etich_Salvate", "0", NTSCStr(oCleBoll.dttET.Rows(0).Item("et_tipork")), "0")) = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 132805967298582331, "Attenzione" & vbCrLf & "Per il Tipo Documento/Operatore corrente non sono stati impostati i parametri di lancio nel programma della stampa delle etichette." & vbCrLf & "Stampa annullata."))
                Exit Sub
            End If
            If Not tlbSalva.Enabled AndAlso oCleBoll.bNew Then
                oApp.MsgBoxErr(oApp.Tr(Me, 132805974237803896, "Impossibile stampare un nuovo documento non possedendo i privilegi di salvataggio."))
                Exit Sub
            End If

            bNewLoc = oCleBoll.bNew
            If tlbSalva.Enabled Then
                If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "F" AndAlso oCleBoll.bNew = True AndAlso Not oCleBoll.IsRFsalvabile Then
                Else
                    If Not Salva(-1, False) Then Exit Sub
                End If
            Else
                If dsSedo Is Nothing OrElse Not dsSedo.Tables.Contains("SEDOC") Then
                    strLastPrezzoInbolla = oCleBoll.GetStaPrezzScoList(NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_tipobf")), 4)
                Else
                    strLastPrezzoInbolla = oCleBoll.GetStaPrezzScoList(NTSCInt(dsSedo.Tables("SEDOC").Rows(dcSedo.Position).Item("tm_tipobf")), 4)
                End If
            End If

            ' Labels are produced by ApriEtichetteAutomatica(1) in place of Stampa; the rest of
            ' the sequence matches tlbStampa.
            ApriEtichetteAutomatica(1)

            If Not CheckRiapriDocSuSalva() Then
                RipristinaInterfaccia()
            Else
                ckEt_proforma.Enabled = False
            End If

            ''SE E' PREVISTO CODICE CREARE IL CARICO PROUZIONE CONTABILE
            If bCreaCarProd Then
                CreaCaricoProduzione()
            Else
                If bNewLoc AndAlso tlbSalvanuovo.Checked Then
                    tlbNuovo_ItemClick(tlbNuovo, Nothing)
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub tlbCambioDitta_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCambioDitta.ItemClick
        Try
            ' The order matters: company data is reread first, then the document-type handler is
            ' rerun as if the type had been reselected, and only then is IstanziaWing called on
            ' the new settings.
            LeggiDatiDitta()

            cbTipoDoc_SelectedIndexChanged(cbTipoDoc, Nothing)

            IstanziaWing()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub tlbRegCassa_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRegCassa.ItemClick
        Dim bNewLoc As Boolean = False
        Dim bEsito As Boolean = False
        Dim nVecchioNumDoc As Integer = NTSCInt(oCleBoll.dttET.Rows(0).Item("et_numdoc"))
        Try
            bNewLoc = oCleBoll.bNew
            ' FileRegcassa may raise et_numdoc; the loop repeats while the number keeps growing
            ' and stops when a call leaves it unchanged or lower. For example, starting from 10: a
            ' call that sets 11 shows 11 in edNumDoc and loops, and a following call that leaves
            ' 11 exits. bEsito keeps the result of the last call only.
            While True
                'SE IL NUMDOC DI RCT ERA VUOTO QUI VIENE POPOLATO E CONTINUO CERCANDOGLI UN NUMERO SE PULIENTE.
                bEsito = FileRegcassa(False)
                'SE NON TROVO UN NUMERO PULIENTE ESCO DAL CICLO.
                If NTSCInt(oCleBoll.dttET.Rows(0).Item("et_numdoc")) <= nVecchioNumDoc Then Exit While
                'MEMORIZZO NUOVO NUMERO DOC
                nVecchioNumDoc = NTSCInt(oCleBoll.dttET.Rows(0).Item("et_numdoc"))
                edNumDoc.Text = oCleBoll.dttET.Rows(0).Item("et_numdoc").ToString
            End While
            ' For a document that started new with save-and-new checked, the number box is reset
            ' to "0" only when the last FileRegcassa returned True, and then a fresh document is
            ' started.
            If bNewLoc And tlbSalvanuovo.Checked Then
                'SOLO SE PASSO DA QUI NEI NUOVI E NON HO ESEGUITO NE SALVA NE ANNULLA RIPULISCO NUMDOC
                If bEsito = True Then
                    edNumDoc.Text = "0"
                End If
                tlbNuovo_ItemClick(tlbNuovo, Nothing)
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbConfigRegCassa_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbConfigRegCassa.ItemClick
        Dim obj As FRMVERECA = Nothing
        Try
            ' The configuration dialog is disposed in Finally, so it is released even when Init or
            ' ShowDialog fails.
            obj = NTSNewFormModal(Of FRMVERECA)()
            obj.Init(oMenu, New CLE__CLDP, DittaCorrente, Nothing)
            obj.ShowDialog()
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            If Not obj Is Nothing Then obj.Dispose()
            obj = Nothing
        End Try
    End Sub
    Public Overridable Sub tlbStampaEtichetteRiga_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaEtichetteRiga.ItemClick
        Try
            ' Argument 0 here, where the PDF handler passes 1 to ApriEtichette after printing.
            ApriEtichette(0)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbImpostaFileTerm_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaFileTerm.ItemClick
        Dim oCldp As CLE__CLDP = Nothing
        Try
            oCldp = New CLE__CLDP
            oCldp.Ditta = DittaCorrente
            ' The terminal-file settings window is opened under the program name BSVEBOLL and the
            ' current company.
            oCldp.strNomProg = "BSVEBOLL"
            oMenu.RunChild("SytaVan", "FRMMGTERM", "", DittaCorrente, "", "BNMGDOCU", oCldp, "", True, True)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

#End Region

End Class
