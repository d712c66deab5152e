' Event handlers and helpers of a document-entry form: they read and write the header row 0 of
' oCleBoll.dttET, its companion table dttETC and the shared dataset, and hand them to modal child
' forms. Transport costs and VAT summaries are computed by entity calls and written back into the
' header columns. After a document is saved, a production load can be generated from the last
' saved document's keys by opening a new document and filling it. Other methods exchange the
' transport sheet with a child program, prepare a linked-posts control for the current header, and
' enable or colour header fields from options and lookups.
Imports SytaVan.CLN__STD
Imports SytaVan.CLI__STD
Imports SytaVan.CLE__FUNZ
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports System.Net.Mail
Imports SytaVan.CLBO__VALU
Imports DevExpress.XtraEditors.Repository
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors.Controls
Imports SytaVan.CLREP__ORDEM
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Popup
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports SytaVan.CLI__CLISAVE
Imports System.Drawing
Imports SytaVan.CLS__CPLNT
Imports SytaVan.CLDizionarioDati
Imports DevExpress.XtraGrid.Views
Imports System.Drawing.Printing
Imports SytaVan.CLE__INDI
Imports SytaVan.CLE__EVNT
Imports SytaVan.CLDP__NTSEVENT
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors.ViewInfo
Imports SytaVan.CLDP__NTSWebClient.CLNTSWebClient
Imports DevExpress.XtraBars.Ribbon
Imports SytaVan.CLBO__DEDATIPG
Imports SytaVan.CLDP__NTSWebClient
Imports SytaVan.CLDP__NTSWebClient.CLNTSWebClient.NTSOk
Imports DevExpress.Data
Imports SytaVan.CLS__NTSDATI
Imports SytaVan.CLBO__PARMV
Imports SytaVan.CLDP__NTSStampa
Imports SytaVan.CLDP__NTSWebClient.CLNTSWebClient_Core
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports SytaVan.CLBO__PF
Imports SytaVan.CLBO__VE
Imports DevExpress.XtraEditors.Drawing
Imports System.Drawing.Drawing2D

Partial Public Class FRMVEBOLL
    Inherits FRM__CHIL

    ' sub routine per il calcolo delle speseTrasporto
    Public Overridable Sub cmdCalcSpeseTrasp_Click(sender As Object, e As EventArgs) Handles cmdCalcSpeseTrasp.Click
        Dim dttAp As DataTable = New DataTable
        Dim nVettAss As Integer = NTSCInt(edEt_vettor.Text)
        Dim dspeseTra As Decimal
        Dim dpercRic As Decimal = 0

        ' The checks run in order (customer, port, carrier) and the first empty one shows its
        ' message and stops, so no cost is computed or written.
        If String.IsNullOrEmpty(edEt_conto.Text.Trim()) = True Then
            oApp.MsgBoxErr(oApp.Tr(Me, 131298094606228325, "Per il calcolo delle spese di trasporto, è necessario inserire il cliente"))
            Exit Sub
        End If
        If String.IsNullOrEmpty(edEt_porto.Text.Trim()) = True Then
            oApp.MsgBoxErr(oApp.Tr(Me, 131298094783185610, "Per il calcolo delle spese di trasporto, è necessario inserire il porto"))
            Exit Sub
        End If
        If String.IsNullOrEmpty(edEt_vettor.Text.Trim()) = True Then
            oApp.MsgBoxErr(oApp.Tr(Me, 131298095056231144, "Per il calcolo delle spese di trasporto, è necessario inserire il vettore"))
            Exit Sub
        End If
        If oCleBoll.bUsaVettore1perCalcoloSpeseTrasp = True Then nVettAss = 1
        ' The amount passed is the document total minus the transport cost already in it, scaled
        ' by (100 + dpercRic) / 100, and dpercRic is always 0 here: total 1000 with cost 50 gives
        ' 1000 - 50 * 100 / 100 = 950. The other arguments are the company, the customer, a fixed
        ' 0, the carrier, the port, the weight and the goods total.
        dspeseTra = oCleBoll.CalcSpeTrasp(DittaCorrente, NTSCInt(edEt_conto.Text), 0, nVettAss, edEt_porto.Text, NTSCDec(edEt_peso.Text), NTSCDec(edEt_totdoc.Text) - ((NTSCDec(edEt_speacc.Text) * (100 + dpercRic)) / 100), NTSCDec(edEt_totmerce.Text))

        ' The result overwrites any previous cost in the header row rather than the text box.
        oCleBoll.dttET.Rows(0)("et_speacc") = dspeseTra
        ' A currency code other than "0" also gets the converted amount, stored as text in the
        ' application's amount format.
        If edEt_valuta.Text <> "0" Then
            oCleBoll.dttET.Rows(0)("et_speaccv") = oCleBoll.ConvImpValuta(dspeseTra).ToString(oApp.FormatImporti)
        End If
    End Sub
    Public Overridable Sub cmdModifScad_Click(sender As Object, e As EventArgs) Handles cmdModifScad.Click
        Try
            ' Any error from opening the due dates goes to the form's standard error handler
            ' instead of escaping the click.
            ApriScadenze()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub cmdUltSpese_Click(sender As Object, e As EventArgs) Handles cmdUltSpese.Click
        Dim f As FRMVESPEX

        Try
            ' Extra expenses are allowed only on documents that are not emitted.
            If oCleBoll.bDocEmesso = True Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128669121521875000, "Spese ulteriori inseribili solo su documenti ricevuti."))
                Exit Sub
            End If
            f = Nothing
            ' The modal form gets the same entity object, so what it enters works on this
            ' document's data; it is disposed as soon as the dialog closes.
            f = NTSNewFormModal("FRMVESPEX")
            f.Init(oMenu, Nothing, DittaCorrente, Nothing)
            f.oCleBoll = oCleBoll
            f.ShowDialog()
            f.Dispose()
            f = Nothing
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdCastelletti_Click(sender As Object, e As EventArgs) Handles cmdCastelletti.Click
        Dim dtIVA As DataTable = New DataTable
        Dim dtContro As DataTable = New DataTable
        Dim x As Integer = 0
        Dim fIVA As FRMVECAST = Nothing
        Dim oTES As CLELBMENU.OutTestata = Nothing
        Dim dtAp As New DataTable
        Dim strErrore As String = ""
        Dim dr As DataRow
        Dim dr1 As DataRow

        Try
            ' Commits the edit pending in the last control before the current row is saved; a
            ' failed row save or, when ckEt_flscdb is unchecked, a failed header/footer expense
            ' check ends the click.
            ValidaLastControl()
            If oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) = False Then Exit Sub
            If (CType(ckEt_flscdb, DevExpress.XtraEditors.CheckEdit).Checked = False) Then
                If oCleBoll.TestPreSalvaTestmag_TestSpesePiede() = False Then Exit Sub
            End If
            ' Filling oTES here matters: its two totals give the difference shown in the dialog.
            oCleBoll.CalcolaTotali(oTES)
            ' Two temporary tables mirror numbered header columns: 8 VAT slots (suffix 1 to 8) and
            ' 20 counterpart slots (suffix 1 to 20); row index = suffix - 1 is how values are
            ' copied back after the dialog.
            dtIVA.TableName = "IVA"
            dtIVA.Columns.Add("xx_idiva", GetType(Integer))
            dtIVA.Columns.Add("xx_codiva", GetType(Integer))
            dtIVA.Columns.Add("xx_imponib", GetType(Decimal))
            dtIVA.Columns.Add("xx_imposta", GetType(Decimal))
            dtIVA.Columns.Add("xx_imponibv", GetType(Decimal))
            dtIVA.Columns.Add("xx_impostav", GetType(Decimal))
            dtIVA.Columns.Add("xx_descodiva", GetType(String))
            dtIVA.Columns.Add("xx_totale", GetType(Decimal))
            dtContro.TableName = "CONTROP"
            dtContro.Columns.Add("xx_id", GetType(Integer))
            dtContro.Columns.Add("xx_ccontr", GetType(Integer))
            dtContro.Columns.Add("xx_impcont", GetType(Decimal))
            dtContro.Columns.Add("xx_impcontv", GetType(Decimal))
            dtContro.Columns.Add("xx_codcovp", GetType(Integer))
            dtContro.Columns.Add("xx_descovp", GetType(String))
            dtContro.Columns.Add("xx_concove", GetType(Integer))
            dtContro.Columns.Add("xx_descove", GetType(String))
            For x = 1 To 8
                ' Seven values are given for eight columns, so xx_totale stays null and
                ' xx_descodiva starts empty.
                dtIVA.Rows.Add(x, oCleBoll.dttET.Rows(0)("et_codiva_" + x.ToString), oCleBoll.dttET.Rows(0)("et_imponib_" + x.ToString), oCleBoll.dttET.Rows(0)("et_imposta_" + x.ToString), oCleBoll.dttET.Rows(0)("et_imponibv_" + x.ToString), oCleBoll.dttET.Rows(0)("et_impostav_" + x.ToString), "")
            Next x
            For x = 1 To 20
                dtContro.Rows.Add(x, oCleBoll.dttETC.Rows(0)("tm_ccontr_" + x.ToString), oCleBoll.dttETC.Rows(0)("tm_impcont_" + x.ToString), oCleBoll.dttETC.Rows(0)("tm_impcontv_" + x.ToString), 0, "", 0, "")
            Next x
            ' Accepting the rows now (and after each description fill) makes GetChanges report
            ' only the edits made in the dialog.
            dtIVA.AcceptChanges()
            dtContro.AcceptChanges()
            'Descrizione Codiva
            For Each dr In dtIVA.Rows
                ' Code 0 marks an empty VAT slot; for a valid code the lookup returns its
                ' description through strErrore, which is only borrowed as an output string.
                If NTSCInt(dr("xx_codiva")) <> 0 Then
                    If oMenu.ValCodiceDb(NTSCStr(dr("xx_codiva")), DittaCorrente, "TABCIVA", "N", strErrore, Nothing, "", "", "") = True Then
                        dr("xx_descodiva") = strErrore
                        dr.AcceptChanges()
                    End If
                End If
            Next
            ' strErrore is reused to build a comma list of the non-zero counterpart codes: codes
            ' 40, 0, 55 give "40, 55", which is then passed to the company-account lookup.
            strErrore = ""
            For x = 0 To 19
                dr1 = dtContro.Rows(x)
                If NTSCInt(dr1("xx_ccontr")) <> 0 Then
                    strErrore = strErrore & IIf(strErrore.Trim <> "", ", ", "").ToString & NTSCStr(dr1("xx_ccontr"))
                End If
                dr1 = Nothing
            Next x
            'Conto p.d.c. e descrizione
            If strErrore.Trim <> "" Then
                ' Both lookups run only when at least one counterpart code is set; each row takes
                ' the first match only.
                If oCleBoll.RitornaContiPDC(dtAp) = True Then
                    Dim result As DataRow()
                    result = Nothing
                    For Each dr In dtContro.Rows
                        If NTSCInt(dr("xx_ccontr")) <> 0 Then
                            ' Chart-of-accounts rows are matched on tb_codcovg, giving the account
                            ' and its description.
                            result = dtAp.Select("tb_codcovg = " + dr("xx_ccontr").ToString)
                            If result.Length > 0 Then
                                dr("xx_codcovp") = result(0)("tb_concove")
                                dr("xx_descovp") = result(0)("pc_descr1")
                                dr.AcceptChanges()
                            End If
                        End If
                    Next
                End If
                ' dtAp is emptied before being filled again by the second lookup.
                dtAp.Clear()
                dtAp.Dispose()
                'Conto ditta
                If oCleBoll.RitornaContiDitta(strErrore, dtAp) = True Then
                    ' Company accounts are matched on tb_codcove instead, giving the account and
                    ' the customer/supplier description.
                    Dim result1 As DataRow()
                    result1 = Nothing
                    For Each dr In dtContro.Rows
                        If NTSCInt(dr("xx_ccontr")) <> 0 Then
                            result1 = dtAp.Select("tb_codcove = " + dr("xx_ccontr").ToString)
                            If result1.Length > 0 Then
                                dr("xx_concove") = result1(0)("tb_concove")
                                dr("xx_descove") = result1(0)("an_descr1")
                                dr.AcceptChanges()
                            End If
                        End If
                    Next
                End If
                dtAp.Clear()
                dtAp.Dispose()
            End If
            ' The dialog gets the entity and the two tables themselves, so its edits land in dtIVA
            ' and dtContro.
            fIVA = NTSNewFormModal("FRMVECAST")
            fIVA.Init(oMenu, Nothing, "", Nothing)
            fIVA.InitEntity(oCleBoll)
            fIVA.ds.Tables.Add(dtIVA)
            fIVA.ds.Tables.Add(dtContro)

            ' The grids are editable only when ckEt_flscdb is checked.
            fIVA.bBloccaGriglie = Not (CType(ckEt_flscdb, DevExpress.XtraEditors.CheckEdit).Checked)
            ' Difference between the counterpart total and the rows total, rounded to the decimals
            ' of currency 0: 1200.50 - 1200.00 gives 0.50 with two decimals.
            fIVA.dDiffCorpoRighe = ArrDbl(oTES.dTotimpocontr - oTES.dTotimporighe, oMenu.TrovaNdec(0))
            fIVA.ShowDialog()

            ' Nothing changed in the dialog (its tables as they were handed over, the same VAT date) is no change. Otherwise
            ' the values are copied back from the dialog tables whatever the dialog result, and the header marked changed.
            If dtIVA.GetChanges Is Nothing AndAlso dtContro.GetChanges Is Nothing AndAlso NTSCDate(fIVA.edDtcomiva.Text) = NTSCDate(oCleBoll.dttET.Rows(0).Item("et_dtcomiva")) Then Exit Sub
            oCleBoll.SetHasChangesET = True

            ' Copy back by position: dialog row x - 1 feeds the header columns with suffix x.
            oCleBoll.dttET.Rows(0).Item("et_dtcomiva") = NTSCDate(fIVA.edDtcomiva.Text)

            For x = 1 To 8
                oCleBoll.dttET.Rows(0).Item("et_codiva_" + x.ToString) = dtIVA.Rows(x - 1)("xx_codiva")
                oCleBoll.dttET.Rows(0).Item("et_imponib_" + x.ToString) = dtIVA.Rows(x - 1)("xx_imponib")
                oCleBoll.dttET.Rows(0).Item("et_imposta_" + x.ToString) = dtIVA.Rows(x - 1)("xx_imposta")
                oCleBoll.dttET.Rows(0).Item("et_imponibv_" + x.ToString) = dtIVA.Rows(x - 1)("xx_imponibv")
                oCleBoll.dttET.Rows(0).Item("et_impostav_" + x.ToString) = dtIVA.Rows(x - 1)("xx_impostav")
            Next

            For x = 1 To 20
                oCleBoll.dttETC.Rows(0).Item("tm_ccontr_" + x.ToString) = dtContro.Rows(x - 1)("xx_ccontr")
                oCleBoll.dttETC.Rows(0).Item("tm_impcont_" + x.ToString) = dtContro.Rows(x - 1)("xx_impcont")
                oCleBoll.dttETC.Rows(0).Item("tm_impcontv_" + x.ToString) = dtContro.Rows(x - 1)("xx_impcontv")
            Next

            ' Recomputed after the manual values are written so the totals reflect them.
            oCleBoll.CalcolaTotali()

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            oTES = Nothing
            ' Cleanup runs on every path, error or early exit included.
            If fIVA IsNot Nothing Then fIVA.Dispose()
            fIVA = Nothing
            dtAp.Clear()
            dtAp.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when there is nothing to load or the user declines, and False when a step
    ''' fails; after an error it also returns False, as a Boolean function with no Return does.
    ''' </summary>
    Public Overridable Function CreaCaricoProduzione() As Boolean
        Dim dt As DataTable = New DataTable()
        Dim dtBoMo As DataTable = New DataTable()
        Dim dtOrdfor As DataTable = New DataTable()
        Dim dtOrdcli As DataTable = New DataTable()

        Try
            bCreaCarProd = False
            Cursor = Cursors.WaitCursor
            ' The last saved document's type, year, series and number drive the search;
            ' nCarProdInVendita = 1 becomes True, and the three tables come back filled.
            If oCleBoll.GetMovmagPerAutoCarprod(strLastTipork, nLastAnno, strLastSerie, lLastNumdoc, CType(IIf(nCarProdInVendita = 1, True, False), Boolean), dtBoMo, dtOrdfor, dtOrdcli) = False Then
                Return False
            End If
            If dtBoMo.Rows.Count = 0 Then
                Return True
            End If
            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129948680777947365, "Creare il carico da produzione per gli articoli appena scaricati?")) = DialogResult.No Then Return True
            'modelli di documenti
            If oApp.oGvar.bModelliDoc = True Then
                ' With document models on, the model code comes from an option and an empty option
                ' stops with an error; otherwise the type is forced to "T" with a blank series,
                ' keeping the previous type in strLastTiporktmp.
                Dim strModDoc_acq As String = oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "CarProdInVenditaModello", "", ".", "")
                If String.IsNullOrWhiteSpace(strModDoc_acq) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 132542432224670674, "Per procedere alla generazione del carico di produzione è necessario compilare l'opzione 'BSVEBOLL\OPZIONI\CarProdInVenditaModello'"))
                    Return False
                Else
                    ceModd.edModello.TextStr = strModDoc_acq
                End If
            Else
                strLastTiporktmp = cbTipoDoc.SelectedValue
                cbTipoDoc.SelectedValue = "T"
                edSerieDoc.Text = " "
            End If
            edAnnoDoc.Text = nLastAnno.ToString()
            ' The header is copied before the new-document command, which starts a new document on
            ' the form, so the saved document's header survives to feed the load.
            dt = dsBoll.Tables("TESTA").Copy
            tlbNuovo_ItemClick(tlbNuovo, Nothing)
            ' Wait cursor set again after the new-document routine.
            Cursor = Cursors.WaitCursor
            ' Flag raised only for the creation; the Finally block lowers it on every path.
            oCleBoll.bInCreaCarprodDaDocEmesso = True
            If oCleBoll.CreaCarprodDaDocEmesso(strLastTipork, nLastAnno, strLastSerie, lLastNumdoc, nCarProdInVendita, dt, dtBoMo, dtOrdfor, dtOrdcli) = False Then
                Return False
            End If
            ' A non-zero option value saves the new document without prompts and resets the form
            ' state after a successful save; bSalvaSilent is restored in Finally.
            If Val(oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "CarProdInVenditaSalva ", "0", " ", "0")) <> 0 Then
                bSalvaSilent = True
                If Salva(-1, False) = True Then
                    SetStato(0, False)
                End If
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            dtBoMo.Clear()
            dtOrdfor.Clear()
            Cursor = Cursors.Default
            bSalvaSilent = False
            oCleBoll.bInCreaCarprodDaDocEmesso = False
        End Try
    End Function

    Public Overridable Sub NumeroPost()
        Try
            ' The control starts hidden; new documents and documents without header interface
            ' leave the method here with it still hidden.
            ceColl.Visible = False
            If oCleBoll.bNew = True OrElse oCleBoll.bInterfacciaNoIntestazione Then Exit Sub
            If oApp.User.SocialUser = "I" Then
                Dim cleCol As New CLE__CLDP
                Dim dtPar As New DataTable
                dtPar.Columns.Add("codditt")
                dtPar.Columns.Add("spd_tipo")
                dtPar.Columns.Add("spd_tipork")
                dtPar.Columns.Add("spd_anno")
                dtPar.Columns.Add("spd_serie")
                dtPar.Columns.Add("spd_numdoc")
                Dim dr As DataRow = dsBoll.Tables("TESTA").Rows(dcBoll.Position)
                ' One parameter row keys the control to the current header: company, fixed kind
                ' "D", type, year, series and number.
                dtPar.Rows.Add(DittaCorrente, "D", NTSCStr(dr("et_tipork")), NTSCStr(dr("et_anno")), NTSCStr(dr("et_serie")), NTSCInt(dr("et_numdoc")))
                dr = Nothing
                cleCol.ctlPar1 = dtPar
                ceColl.NTSSetParam(oMenu, "", "BNVBOLL", cleCol)
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Function ApriSchedaTrasp(bInSalva As Boolean) As Boolean
        Dim nLastRow As Integer
        Dim clePar As CLE__CLDP = Nothing
        Dim nQta As Decimal
        Dim nColli As Decimal
        Dim nPeso As Decimal
        Dim bCorpoSenzaArticolo As Boolean = False
        Dim dtART As New DataTable

        Try
            ' When called while saving, totals are not recomputed here.
            If bInSalva = False Then oCleBoll.CalcolaTotali()
            If oCleBoll.bConai = True Then
                nLastRow = dsBoll.Tables("CORPO").Rows.Count - 1
                For i As Integer = 0 To nLastRow
                    With dsBoll.Tables("CORPO").Rows(i)
                        ' Rows whose article code starts with "CONAI" (any case) count nothing and
                        ' set the flag; the others add colli and quantity, and, when strCalcPesi
                        ' is "S", gross weight times quantity (2.5 per unit by 4 units adds 10).
                        ' Without Conai all three totals stay 0.
                        If Strings.Left(NTSCStr(.Item("ec_codart")), 5).ToUpper <> "CONAI" Then
                            nColli = nColli + NTSCDec(.Item("ec_colli"))
                            nQta = nQta + NTSCDec(.Item("ec_quant"))
                            If oCleBoll.strCalcPesi = "S" Then
                                If oMenu.ValCodiceDb(NTSCStr(.Item("ec_codart")), DittaCorrente, "ARTICO", "S", "", dtART, "", "", "") = True Then
                                    nPeso = nPeso + (NTSCDec(dtART.Rows(0)("ar_pesolor")) * NTSCDec(.Item("ec_quant")))
                                End If
                            End If
                        Else
                            bCorpoSenzaArticolo = True
                        End If
                    End With
                Next
            End If
            clePar = New CLE__CLDP
            clePar.Ditta = DittaCorrente
            clePar.strNomProg = "BSVEBOLL"
            ' The child program receives the transport sheet and header tables plus colli,
            ' quantity, weight and the flag, and returns the edited sheet in ctlPar1.
            clePar.ctlPar1 = dsBoll.Tables("SCHETRASP")
            clePar.ctlPar2 = dsBoll.Tables("TESTA")
            clePar.dPar1 = nColli
            clePar.dPar2 = nQta
            clePar.dPar3 = nPeso
            clePar.bPar1 = bCorpoSenzaArticolo

            oMenu.RunChild("SytaVan", "FRMMGSCTR", "", DittaCorrente, "", "BNMGDOCU", clePar, "", True, True)

            ' The shared sheet is replaced by only the first returned row, or emptied when none
            ' comes back; either way the header is marked changed.
            If CType(clePar.ctlPar1, DataTable).Rows.Count > 0 Then
                oCleBoll.dsShared.Tables("SCHETRASP").Clear()
                If CType(clePar.ctlPar1, DataTable).Rows.Count > 0 Then
                    oCleBoll.dsShared.Tables("SCHETRASP").ImportRow(CType(clePar.ctlPar1, DataTable).Rows(0))
                End If
                oCleBoll.SetHasChangesET = True
            Else
                oCleBoll.dsShared.Tables("SCHETRASP").Clear()
                oCleBoll.SetHasChangesET = True

            End If

            ' Reaching here gives True; after an error Exit Function leaves the default False.
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
            Exit Function
        End Try
    End Function

    Public Overridable Sub DisabilitaSpeseTras()
        ' Mode "E" locks cost fields and button only on emitted documents, mode "S" always; other
        ' modes leave them as they are, since nothing here re-enables them.
        If oCleBoll.bNew Then
            Select Case oCleBoll.strCalcolaSpeseTrasp
                Case "E"
                    If oCleBoll.bDocEmesso Then
                        edEt_speacc.Enabled = False
                        edEt_speaccv.Enabled = False
                        cmdCalcSpeseTrasp.Enabled = False
                    End If
                Case "S"
                    edEt_speacc.Enabled = False
                    edEt_speaccv.Enabled = False
                    cmdCalcSpeseTrasp.Enabled = False
            End Select
        Else
            If oCleBoll.bCalcolaSpeseTraspSoloNuovi Then
                ' For existing documents, the only-new-documents option hides and disables the
                ' fields through GctlSetVisEnab.
                GctlSetVisEnab(edEt_speacc, False)
                GctlSetVisEnab(edEt_speaccv, False)
                GctlSetVisEnab(cmdCalcSpeseTrasp, False)
            Else
                Select Case oCleBoll.strCalcolaSpeseTrasp
                    Case "E"
                        If oCleBoll.bDocEmesso Then
                            edEt_speacc.Enabled = False
                            edEt_speaccv.Enabled = False
                            cmdCalcSpeseTrasp.Enabled = False
                        End If
                    Case "S"
                        edEt_speacc.Enabled = False
                        edEt_speaccv.Enabled = False
                        cmdCalcSpeseTrasp.Enabled = False
                End Select
            End If
        End If
    End Sub

    Public Overridable Sub ColoraCampoAbiCab()
        Dim dt As New DataTable
        Try
            ' No current header row means nothing to colour.
            If dcBoll.Position < 0 Then Exit Sub
            Dim nAbi As Integer = NTSCInt(oCleBoll.dttET.Rows(dcBoll.Position)("et_abi"))
            Dim nCab As Integer = NTSCInt(oCleBoll.dttET.Rows(dcBoll.Position)("et_cab"))
            'ABI
            If nAbi = 0 Then
                ' Code 0 leaves code and bank name white; a code not found, or found with its
                ' check column equal to 1, turns both salmon.
                edEt_abi.BackColor = Color.White
                edEt_banc1.BackColor = Color.White
            Else
                oMenu.ValCodiceDb(nAbi.ToString, DittaCorrente, "ABI", "N", "", dt, "", "", "")
                If dt.Rows.Count = 0 Then
                    edEt_abi.BackColor = Color.Salmon
                    edEt_banc1.BackColor = Color.Salmon
                Else
                    If NTSCInt(dt.Rows(0)("abiabichk")) = 1 Then
                        edEt_abi.BackColor = Color.Salmon
                        edEt_banc1.BackColor = Color.Salmon
                    Else
                        edEt_abi.BackColor = Color.White
                        edEt_banc1.BackColor = Color.White
                    End If
                End If
            End If
            'CAB
            If nCab = 0 Then
                edEt_cab.BackColor = Color.White
                edEt_banc2.BackColor = Color.White
            Else
                ' The CAB lookup also passes the ABI code, so the branch is validated within that
                ' bank; dt is refilled by this second lookup.
                oMenu.ValCodiceDb(nCab.ToString, DittaCorrente, "CAB", "N", "", dt, nAbi.ToString, "", "")
                If dt.Rows.Count = 0 Then
                    edEt_cab.BackColor = Color.Salmon
                    edEt_banc2.BackColor = Color.Salmon
                Else
                    If NTSCInt(dt.Rows(0)("abcabichk")) = 1 Then
                        edEt_cab.BackColor = Color.Salmon
                        edEt_banc2.BackColor = Color.Salmon
                    Else
                        edEt_cab.BackColor = Color.White
                        edEt_banc2.BackColor = Color.White
                    End If
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

End Class
