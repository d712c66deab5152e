' Handles the toolbar zoom (lookup) button on the document form. It checks which header editor or
' grid column has focus, fills a fresh CLE__CLDP object with the filters that lookup needs, and
' calls NTSZOOM.ZoomStrIn with a zoom name. It then writes the chosen value back into the editor
' or grid cell, but only when it differs from the current one. NTSZOOM.strIn is both the starting
' value passed in and the result returned, and dcC also carries outputs back (strOut, oParam,
' nAnnpar, dCambio). After the lookup, some fields reload oCleBoll's table cache. The Finally
' block always resets the bulk-insert flag and releases the scratch table.
Imports System.Data.SqlClient
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns


'--------------------------------------------------------------------------------------------------
'   Frame/Maschera di lavoro
'--------------------------------------------------------------------------------------------------
Partial Public Class FRMVEBOLL
    Inherits SytaVan.FRM__CHIL

#Region " Parte Specifica della Maschera "

#Region " Bottoni di Barra e Menu "

#Region " tlbZoom_ItemClick "
    ''' <summary>
    ''' The If/ElseIf chain tests the header editors first, so grid handling runs only when none of
    ''' them has focus. Every branch that ends in Exit Sub skips the cache reload at the end of the
    ''' method, but the Finally block still runs.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        ' Only the final Else branch assigns ctl, from NTSFindControlForZoom.
        Dim ctl As System.Windows.Forms.Control = Nothing
        ' A new parameter object is created on each click, so filters set by one lookup never
        ' reach the next. Each branch sets only the members it needs.
        Dim dcC As New CLE__CLDP
        ' Only the ValCodiceDb calls in the two country-of-origin grid branches fill dttC. It is
        ' cleared and disposed in Finally whichever branch ran.
        Dim dttC As New DataTable
        Try
            If edEt_conto.Focused Then
                ' SetFastZoom gets the current text and dcC before the branch-specific members are
                ' set. Every branch that sets them writes them after this call.
                SetFastZoom(edEt_conto.Text, dcC)
                ' preso conto
                NTSZOOM.strIn = edEt_conto.Text
                ' The same three settings (grid view, proposed type, mastro 0) are used for every
                ' ZOOMANAGRA lookup in this method: et_conto, et_contodest, et_contfatt and the
                ' ec_codclie grid column.
                dcC.bVisGriglia = True
                dcC.bTipoProposto = True
                dcC.nMastro = 0
                ' The account type depends on the et_tipork of the first TESTA row, so that row
                ' must exist. If IsDocumentoEmesso returns True the lookup is limited to type "C",
                ' otherwise to "F".
                If Me.oCleBoll.IsDocumentoEmesso(dsBoll.Tables("TESTA").Rows(0)("et_tipork").ToString, False) Then
                    dcC.strTipo = "C"
                Else
                    dcC.strTipo = "F"
                End If
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", Me.DittaCorrente, dcC)
                ' ZoomStrIn started with the editor text, so an unchanged strIn means nothing new
                ' was picked and the field is left alone. NTSTextDB is written only on a real
                ' change.
                If NTSZOOM.strIn <> edEt_conto.Text Then
                    edEt_conto.NTSTextDB = NTSZOOM.strIn
                End If

            ElseIf edEt_contodest.Focused Then
                SetFastZoom(edEt_contodest.Text, dcC)
                ' preso conto
                NTSZOOM.strIn = edEt_contodest.Text
                dcC.bVisGriglia = True
                dcC.bTipoProposto = True
                dcC.nMastro = 0
                ' Unlike et_conto, this lookup is always limited to type "C", whatever the
                ' document type.
                dcC.strTipo = "C"
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", Me.DittaCorrente, dcC)
                If NTSZOOM.strIn <> edEt_contodest.Text Then
                    edEt_contodest.NTSTextDB = NTSZOOM.strIn
                End If

            ElseIf edEt_coddest.Focused Then
                ' The destination lookup needs a nonzero et_contodest. The value is read from the
                ' TESTA data row, not from the editor text.
                If NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_contodest")) = 0 Then
                    'TradOpt 40 - errore a posto.
                    Me.oApp.MsgBoxInfo(Me.oApp.Tr(Me, 128776135470888001, "Indicare prima il conto destinazione."))
                    Exit Sub
                End If

                ' Both the starting value and the later comparison use et_coddest from the data
                ' row, so the editor is written only when the row value differs from the zoom
                ' result.
                SetFastZoom(NTSCStr(dsBoll.Tables("TESTA").Rows(0).Item("et_coddest")), dcC)
                ' prese coord clifo
                NTSZOOM.strIn = NTSCStr(dsBoll.Tables("TESTA").Rows(0).Item("et_coddest"))
                ' lContoCF limits the ZOOMDESTDIV list to the destinations of the account stored
                ' in et_contodest.
                dcC.lContoCF = NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_contodest"))
                NTSZOOM.ZoomStrIn("ZOOMDESTDIV", Me.DittaCorrente, dcC)
                If NTSZOOM.strIn <> NTSCStr(dsBoll.Tables("TESTA").Rows(0).Item("et_coddest")) Then
                    edEt_coddest.NTSTextDB = NTSZOOM.strIn
                End If

            ElseIf Me.edEt_coddest2.Focused Then
                SetFastZoom(Me.edEt_coddest2.Text, dcC)
                ' prese coord clifo
                NTSZOOM.strIn = Me.edEt_coddest2.Text
                ' This lookup is filtered by oCleBoll.lContoCF, not by the header et_contodest
                ' used for edEt_coddest.
                dcC.lContoCF = Me.oCleBoll.lContoCF
                NTSZOOM.ZoomStrIn("ZOOMDESTDIV", Me.DittaCorrente, dcC)
                If NTSZOOM.strIn <> CType(Me.edEt_coddest2.Text, String) Then
                    edEt_coddest2.NTSTextDB = NTSZOOM.strIn
                End If

            ElseIf edNumDoc.Focused Or cbTipoDoc.Focused Then
                ' PRESO Doc riferito
                '-----------------------
                If tsBoll.Visible = True Then Exit Sub
                ' Reached only when tsBoll is hidden. Type, series, year and oCleBoll's
                ' dtoGestStab.nCodStab filter the ZOOMDOCUMENTI lookup.
                dcC.nTipologia = 1
                dcC.strTipo = cbTipoDoc.SelectedValue.ToString
                dcC.strAlfpar = edSerieDoc.Text
                dcC.nAnno = NTSCInt(edAnnoDoc.Text)
                dcC.nCodStab = CType(Me.oCleBoll, CLE__BASN).dtoGestStab.nCodStab
                ' strIn starts empty, so an empty result after the zoom means nothing was chosen
                ' and the handler exits at once.
                NTSZOOM.strIn = ""
                NTSZOOM.ZoomStrIn("ZOOMDOCUMENTI", Me.DittaCorrente, dcC)
                If NTSZOOM.strIn = "" Then Exit Sub
                ' Ripula la griglia da una precendente esecuzione
                If Not (dcC.oParam Is Nothing) Then
                    ' A multi-selection comes back in oParam as a DataTable. It is copied into
                    ' dttOpens, then the original is cleared and detached so the selection is not
                    ' processed a second time.
                    dttOpens = CType(dcC.oParam, DataTable).Copy
                    CType(dcC.oParam, DataTable).Clear()
                    dcC.oParam = Nothing
                End If
                ' Carica la tab delle modifiche se si è scelto di vederne di più.
                If dttOpens.Rows.Count > 1 Then
                    ' With more than one selected row, the previous/next buttons are hidden and
                    ' disabled, and the document keys are loaded from the first row's tm_ columns.
                    ' For example, with three rows, row 0's tm_tipork, tm_anno, tm_serie and
                    ' tm_numdoc fill the four editors.
                    GctlSetVisEnab(tlbApriDocPrec, False)
                    GctlSetVisEnab(tlbApriDocSucc, False)
                    'Carico il Doc di puntamento della Prima modif. Aperta
                    cbTipoDoc.SelectedValue = dttOpens.Rows(0).Item("tm_tipork").ToString
                    edAnnoDoc.Text = dttOpens.Rows(0).Item("tm_anno").ToString
                    edSerieDoc.Text = dttOpens.Rows(0).Item("tm_serie").ToString
                    edNumDoc.Text = dttOpens.Rows(0).Item("tm_numdoc").ToString

                Else
                    ' With zero or one row, dttOpens is emptied and the navigation buttons are
                    ' only disabled. Series and number come from dcC.strAlfpar and dcC.lNumpar.
                    ' Type and year keep what the user typed. Apri runs after both branches.
                    dttOpens.Clear()
                    tlbApriDocPrec.Enabled = False
                    tlbApriDocSucc.Enabled = False
                    edSerieDoc.Text = dcC.strAlfpar
                    edNumDoc.Text = dcC.lNumpar.ToString
                End If
                ' Apre subito
                Apri()

            ElseIf edTm_dinumero.Focused Then
                ' Lookup for the first declaration of intent. The chosen number returns in strIn
                ' and the chosen year in dcC.nAnnpar.
                SetFastZoom(edTm_dinumero.Text, dcC)

                NTSZOOM.strIn = edTm_dinumero.Text
                ' nAnnpar is both input and output: it passes the year now in the editor and
                ' carries back the year of the chosen declaration.
                dcC.nAnnpar = NTSCInt(edTm_dianno.Text)
                ' DeterminaContoDic picks the account used to filter declarations from et_conto,
                ' et_contfatt and the document type.
                dcC.lContoCF = Me.oCleBoll.DeterminaContoDic(NTSCInt(edEt_conto.Text), NTSCInt(edEt_contfatt.Text), cbTipoDoc.SelectedValue.ToString)
                dcC.strDatreg = edet_datdoc.Text
                NTSZOOM.ZoomStrIn("ZOOMDICHINT", Me.DittaCorrente, dcC)
                ' Or evaluates both sides. A change in either the number or the year writes both
                ' editors.
                If NTSZOOM.strIn <> edTm_dinumero.Text Or NTSCStr(dcC.nAnnpar) <> edTm_dianno.Text Then
                    edTm_dinumero.NTSTextDB = NTSZOOM.strIn
                    edTm_dianno.NTSTextDB = NTSCStr(dcC.nAnnpar)
                    ' Only when strAnaditacDi2Dich is "S" is the amount filled, with the smaller
                    ' of dcC.dCambio and the computed exempt amount. For example, dCambio 500 and
                    ' exempt 800 give 500, while dCambio 1000 and exempt 800 give 800.
                    If Me.oCleBoll.strAnaditacDi2Dich = "S" Then
                        Dim dec As Decimal = Nothing
                        dec = Me.oCleBoll.Dichint_CalcolaImportoEsenteDoc_New(dcC.lContoCF)

                        If NTSCDec(dcC.dCambio) < dec Then
                            edTm_diimporto.NTSTextDB = NTSCStr(NTSCDec(dcC.dCambio))
                        Else
                            edTm_diimporto.NTSTextDB = NTSCStr(dec)
                        End If
                    End If
                End If

            ElseIf edTm_di2numero.Focused Then

                ' PresoD Dichiarazione d'Intento
                '----------------------------------
                If Me.edTm_dinumero.TextInt = 0 Then
                    ' The second declaration can be picked only after the first has a nonzero
                    ' number.
                    Me.oApp.MsgBoxInfo(Me.oApp.Tr(Me, 132724679507599122, "Per selezionare la seconda dichiarazione di intento, occorre indicare la prima dichiarazione."))
                    Exit Sub
                Else
                    SetFastZoom(edTm_di2numero.Text, dcC)

                    NTSZOOM.strIn = edTm_di2numero.Text
                    dcC.nAnnpar = NTSCInt(edTm_di2anno.Text)
                    dcC.lContoCF = Me.oCleBoll.DeterminaContoDic(NTSCInt(edEt_conto.Text) _
                                                                    , NTSCInt(edEt_contfatt.Text) _
                                                                    , cbTipoDoc.SelectedValue.ToString _
                                                                    )
                    dcC.strDatreg = edet_datdoc.Text
                    NTSZOOM.ZoomStrIn("ZOOMDICHINT", Me.DittaCorrente, dcC)
                    If NTSZOOM.strIn <> edTm_di2numero.Text Or NTSCStr(dcC.nAnnpar) <> edTm_di2anno.Text Then
                        edTm_di2numero.NTSTextDB = NTSZOOM.strIn
                        edTm_di2anno.NTSTextDB = NTSCStr(dcC.nAnnpar)

                        ' The second amount is capped at the exempt amount minus the first
                        ' declaration's amount. For example, 1000 − 600 = 400, and a dCambio of
                        ' 300 then gives 300. Unlike the first declaration, this step does not
                        ' depend on strAnaditacDi2Dich.
                        Dim deciimp As Decimal = Me.oCleBoll.Dichint_CalcolaImportoEsenteDoc_New(dcC.lContoCF) - Me.edTm_diimporto.TextDec
                        If NTSCDec(dcC.dCambio) < deciimp Then
                            edTm_di2importo.NTSTextDB = NTSCStr(NTSCDec(dcC.dCambio))
                        Else
                            edTm_di2importo.NTSTextDB = NTSCStr(deciimp)
                        End If


                    End If
                End If
            ElseIf edEt_cab.Focused Then

                ' The ABI code in strDescr filters the CAB lookup. strIn starts empty, so only a
                ' non-empty result that differs from the current text is written.
                SetFastZoom(edEt_cab.Text, dcC)
                dcC.strDescr = edEt_abi.Text
                NTSZOOM.strIn = ""
                NTSZOOM.ZoomStrIn("ZOOMABICAB", Me.DittaCorrente, dcC)
                If NTSZOOM.strIn <> edEt_cab.Text And NTSZOOM.strIn <> "" Then
                    edEt_cab.NTSTextDB = NTSZOOM.strIn
                End If

                ' preso scelta Commessa
                ' --------------------------------------
            ElseIf edEt_commeca.Focused Then
                SetFastZoom(edEt_commeca.Text, dcC)

                ' When bZoomCommessPassaConto is set, the job lookup is also limited to the header
                ' account. Otherwise lContoCF stays at its default.
                If Me.oCleBoll.bZoomCommessPassaConto Then
                    ' passa da filtro conto
                    dcC.lContoCF = NTSCInt(edEt_conto.Text)
                End If
                ' prese scelta commessa
                NTSZOOM.strIn = ""
                NTSZOOM.ZoomStrIn("ZOOMCOMMESS", Me.DittaCorrente, dcC)
                If NTSZOOM.strIn <> edEt_commeca.Text And NTSZOOM.strIn <> "" Then
                    edEt_commeca.NTSTextDB = NTSZOOM.strIn
                End If

            ElseIf edEt_subcommeca.Focused Then
                ' A sub-job lookup needs a job code, which is passed in lCommessa to limit the
                ' list.
                If NTSCInt(edEt_commeca.Text) = 0 Then
                    '04/02/16 ME-25 - Inserita gestione Sottocommesse
                    Me.oApp.MsgBoxInfo(Me.oApp.Tr(Me, 128776115155766000, "Indicare prima il codice commessa"))
                    Exit Sub
                End If
                SetFastZoom(edEt_subcommeca.Text, dcC)

                ' preso scelta sottocommessa
                dcC.lCommessa = NTSCInt(edEt_commeca.Text)
                NTSZOOM.strIn = ""
                NTSZOOM.ZoomStrIn("ZOOMSUBCOMM", Me.DittaCorrente, dcC)
                If NTSZOOM.strIn <> edEt_subcommeca.Text And NTSZOOM.strIn <> "" Then
                    edEt_subcommeca.NTSTextDB = NTSZOOM.strIn
                End If



            ElseIf edEt_contfatt.Focused Then

                ' Same account lookup as et_conto, with the type again chosen from the document's
                ' et_tipork.
                SetFastZoom(Me.edEt_contfatt.Text, dcC)

                NTSZOOM.strIn = edEt_contfatt.Text
                dcC.bVisGriglia = True
                dcC.bTipoProposto = True
                dcC.nMastro = 0
                If Me.oCleBoll.IsDocumentoEmesso(Me.dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString, False) Then
                    dcC.strTipo = "C"
                Else
                    dcC.strTipo = "F"
                End If
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", Me.DittaCorrente, dcC)
                If NTSZOOM.strIn <> edEt_contfatt.Text Then
                    edEt_contfatt.NTSTextDB = NTSZOOM.strIn
                End If


            ElseIf edSerieDoc.Focused Then
                ' The series lookup needs a nonzero year. The document type travels in strDescr,
                ' the year travels in lContoCF, and the result is read from dcC.strOut instead of
                ' strIn.
                If NTSCInt(edAnnoDoc.Text) = 0 Then
                    Me.oApp.MsgBoxInfo(Me.oApp.Tr(Me, 130512728416683717, "Indicare prima l'anno"))
                    Exit Sub
                End If
                SetFastZoom(edSerieDoc.Text, dcC)

                ' preso serie
                dcC.strDescr = NTSCStr(cbTipoDoc.SelectedValue)
                dcC.lContoCF = NTSCInt(edAnnoDoc.Text)
                NTSZOOM.strIn = ""
                NTSZOOM.ZoomStrIn("ZOOMSERIE", Me.DittaCorrente, dcC)
                If dcC.strOut <> "" Then
                    edSerieDoc.NTSTextDB = dcC.strOut
                End If

            ElseIf Me.edTestoNotCons.Focused Then
                ' If the SelezionaSoloDDTdaDDT option is 0, the notes button handler is used.
                ' Otherwise ZOOMNOTE is called with the account, et_tipobf, the document date and
                ' type.
                If Val(Me.oMenu.GetSettingBus("BSMGDOCU", "OPZIONI", ".", "SelezionaSoloDDTdaDDT", "0", "".PadLeft(1), "0")) = 0 Then
                    cmdZoomNoteCons_Click(sender, e)
                Else
                    With dcC
                        .bPar1 = True
                        .lContoCF = Me.oCleBoll.lContoCF
                        .lInstid = NTSCInt(Me.oCleBoll.dttET.Rows(0).Item("et_tipobf"))
                        ' The consignment-notes lookup uses lPreNum 2 and also passes strNomProg
                        ' and strTipo. The invoice-notes branch uses 3 and sets neither.
                        .lPreNum = 2
                        .strDatreg = NTSCDate(Me.dsBoll.Tables("TESTA").Rows(0).Item("et_datdoc")).ToShortDateString()
                        .strNomProg = "BNVEBOLL"
                        .strTipo = NTSCStr(Me.oCleBoll.dttET.Rows(0).Item("et_tipork"))
                        NTSZOOM.strIn = ""
                        NTSZOOM.ZoomStrIn("ZOOMNOTE", Me.DittaCorrente, dcC)
                        If NTSZOOM.strIn <> "" Then
                            ' An empty field is replaced by the chosen note. Otherwise the note is
                            ' appended with the separator set by the company setting SeparaNote: 0
                            ' adds nothing, 1 adds one new line, and any other value adds two. For
                            ' example, "A" plus "B" with setting 1 gives "A", a new line, then
                            ' "B".
                            If Me.edTestoNotCons.Text = "" Then
                                Me.edTestoNotCons.NTSTextDB = NTSZOOM.strIn
                            Else
                                Select Case NTSCInt(Val(Me.oMenu.GetSettingBusDitt(Me.DittaCorrente, "BS--HLNT", "Opzioni", ".", "SeparaNote", "0", " ", "0")))
                                    Case 0 : Me.edTestoNotCons.NTSTextDB = Me.edTestoNotCons.Text & NTSZOOM.strIn
                                    Case 1 : Me.edTestoNotCons.NTSTextDB = Me.edTestoNotCons.Text & vbNewLine & NTSZOOM.strIn
                                    Case Else : Me.edTestoNotCons.NTSTextDB = Me.edTestoNotCons.Text & vbNewLine & vbNewLine & NTSZOOM.strIn
                                End Select
                            End If
                        End If
                    End With
                End If
            ElseIf Me.edTestoNotFat.Focused Then
                ' Same flow as the consignment notes, targeting edTestoNotFat.
                If Val(Me.oMenu.GetSettingBus("BSMGDOCU", "OPZIONI", ".", "SelezionaSoloDDTdaDDT", "0", "".PadLeft(1), "0")) = 0 Then
                    cmdZoomNoteFat_Click(sender, e)
                Else
                    With dcC
                        .bPar1 = True
                        .lContoCF = Me.oCleBoll.lContoCF
                        .lInstid = NTSCInt(Me.oCleBoll.dttET.Rows(0).Item("et_tipobf"))
                        .lPreNum = 3
                        .strDatreg = NTSCDate(Me.dsBoll.Tables("TESTA").Rows(0).Item("et_datdoc")).ToShortDateString()
                        NTSZOOM.strIn = ""
                        NTSZOOM.ZoomStrIn("ZOOMNOTE", Me.DittaCorrente, dcC)
                        If NTSZOOM.strIn <> "" Then
                            If Me.edTestoNotFat.Text = "" Then
                                Me.edTestoNotFat.NTSTextDB = NTSZOOM.strIn
                            Else
                                Select Case NTSCInt(Val(Me.oMenu.GetSettingBusDitt(Me.DittaCorrente, "BS--HLNT", "Opzioni", ".", "SeparaNote", "0", " ", "0")))
                                    Case 0 : Me.edTestoNotFat.NTSTextDB = Me.edTestoNotFat.Text & NTSZOOM.strIn
                                    Case 1 : Me.edTestoNotFat.NTSTextDB = Me.edTestoNotFat.Text & vbNewLine & NTSZOOM.strIn
                                    Case Else : Me.edTestoNotFat.NTSTextDB = Me.edTestoNotFat.Text & vbNewLine & vbNewLine & NTSZOOM.strIn
                                End Select
                            End If
                        End If
                    End With
                End If

            ElseIf edEt_codappa.Focused Then
                ' The account and destination texts travel in strPar3 and strPar4. SetFastZoom
                ' gets the fixed string "GestioneDocumenti" instead of the field text, and strIn
                ' starts with the account.
                Dim _strConto As String = edEt_conto.Text
                Dim _strDestinazione As String = edEt_coddest.Text
                dcC.strPar3 = _strConto ''Conto del cliente
                dcC.strPar4 = _strDestinazione
                SetFastZoom("GestioneDocumenti", dcC)
                NTSZOOM.strIn = _strConto
                NTSZOOM.ZoomStrIn("ZOOMTABAPPA", Me.DittaCorrente, dcC)
                ' The result is read from dcC.strOut. It is written through Text, not NTSTextDB,
                ' and only when it is non-blank and differs.
                If edEt_codappa.Text <> dcC.strOut AndAlso dcC.strOut.Trim <> "" Then
                    edEt_codappa.Text = dcC.strOut
                End If
            Else

                ' No header editor matched, so the focused control is looked up. If there is none,
                ' the handler exits; Finally still runs, but the cache reload does not.
                ctl = Me.NTSFindControlForZoom
                If ctl Is Nothing Then
                    Exit Sub
                End If
                ' preso zoom di riga
                If ctl.GetType.ToString.IndexOf("NTSGrid") > -1 Then

                    ' The grid is recognised by its type name containing "NTSGrid". SetFastZoom
                    ' gets the cell's editing value, not the stored one.
                    SetFastZoom(NTSCStr(grvRighe.EditingValue), dcC)

                    ' cambia il codart
                    If grvRighe.FocusedColumn.Equals(ec_codart) Then
                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)

                        'Effettua zoom articoli filtrato per deposito...
                        dcC.nMagaz = NTSCInt(edEt_magaz.Text)
                        ' The article lookup is filtered by the header magaz, listino and
                        ' oCleBoll.lContoCF, with proposed-type search turned off.
                        dcC.nListino = NTSCInt(edEt_listino.Text)
                        dcC.lContoCF = Me.oCleBoll.lContoCF
                        dcC.bTipoProposto = False

                        ' non cercare tra i proposti
                        NTSZOOM.ZoomStrIn("ZOOMARTICO", Me.DittaCorrente, dcC)
                        ' A result of "*" means a fast-entry multi-selection came back as a
                        ' DataTable in oParam, one row per article with a codart column.
                        If NTSZOOM.strIn = "*" Then 'siamo tornati da zoom articoli con Fast Entry, si è inserito l'articolo da cercare
                            If Not (dcC.oParam Is Nothing) Then
                                If CType(dcC.oParam, DataTable).Rows.Count > 0 Then

                                    ' The first selected article goes into the focused cell,
                                    ' unless it already holds that code.
                                    If Not NTSCStr(CType(dcC.oParam, DataTable).Rows(0).Item("codart")) = NTSCStr(grvRighe.GetFocusedValue) Then
                                        grvRighe.SetFocusedValue(NTSCStr(CType(dcC.oParam, DataTable).Rows(0).Item("codart")))

                                        '-------------------------------------------------------------------------------------------------------
                                        ' Evitamento somma qta
                                        '-------------------------------------------------------------------------------------------------------
                                        If CType(dcC.oParam, DataTable).Rows.Count > 1 Then
                                            ' When more than one article was picked and the
                                            ' current row has xxo_codtagl 0, its quantity is set
                                            ' to 1.
                                            If NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("xxo_codtagl")) = 0 Then
                                                grvRighe.NTSGetCurrentDataRow.Item("ec_quant") = 1
                                            End If
                                        End If

                                    End If

                                    ' The first row is deleted and AcceptChanges removes it from
                                    ' the table, so the loop below sees only the extra articles.
                                    Dim oDRWOP As DataRow = CType(dcC.oParam, DataTable).Rows(0)
                                    ' cancella l'ultima riga postata
                                    oDRWOP.Delete()
                                    ' se esiste la successiva, la inserisce
                                    CType(dcC.oParam, DataTable).AcceptChanges()
                                    If CType(dcC.oParam, DataTable).Rows.Count > 0 Then
                                        ' bInInsertArticoDaZoom stays True while the extra rows
                                        ' are added. Finally resets it too, so an exception or the
                                        ' early exit on a failed save cannot leave it set.
                                        Me.oCleBoll.bInInsertArticoDaZoom = True
                                        ' The focused row is saved at dcBollRighe.Position before
                                        ' new rows are appended. If that save fails, the whole
                                        ' handler stops.
                                        If Not Me.oCleBoll.RecordSalva(Me.dcBollRighe.Position, False, Nothing) Then Exit Sub
                                        For Each oRWop As DataRow In CType(dcC.oParam, DataTable).Rows
                                            ' creis un nuovo record e lo salva permettendo il prosieguo coi successivi
                                            Me.oCleBoll.dttEC.Rows.Add(Me.oCleBoll.dttEC.NewRow)
                                            ' Each article becomes a new row at the end of dttEC
                                            ' and is saved by its index. A row whose RecordSalva
                                            ' fails is deleted, and the loop goes on with the next
                                            ' article.
                                            With Me.oCleBoll.dttEC.Rows(Me.oCleBoll.dttEC.Rows.Count - 1)
                                                .Item("codditt") = "."
                                                .Item("codditt") = Me.DittaCorrente
                                                .Item("ec_codart") = oRWop.Item("codart").ToString
                                                If NTSCInt(.Item("xxo_codtagl")) = 0 Then 'Se l'articolo non gestisce taglie, ci mette 1
                                                    .Item("ec_quant") = 1
                                                End If
                                            End With
                                            If Not Me.oCleBoll.RecordSalva(Me.oCleBoll.dttEC.Rows.Count - 1, False, Nothing) Then
                                                Me.oCleBoll.dttEC.Rows(Me.oCleBoll.dttEC.Rows.Count - 1).Delete()
                                            End If
                                        Next
                                        Me.oCleBoll.bInInsertArticoDaZoom = False
                                    End If
                                    ' The selection table is emptied, and the focused-row handler
                                    ' is run by hand for the row that now holds the first article.
                                    CType(dcC.oParam, DataTable).Clear()
                                    Me.grvRighe_NTSFocusedRowChanged(Me, Nothing)
                                End If
                            End If
                        ElseIf NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If

                    ElseIf grvRighe.FocusedColumn.Equals(ec_ivmid) Then
                        ' The current bChiamatoDaImpianto value is saved so it can be restored
                        ' right after the cell is set.
                        Dim oldSkipTab As Boolean = Me.oCleBoll.bChiamatoDaImpianto

                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)

                        ' The job filter comes from the row's ec_commeca, then ec_commeca2, then
                        ' the header job. For example, ec_commeca 0 and ec_commeca2 12 give 12.
                        If NTSCInt(grvRighe.GetFocusedRowCellValue(ec_commeca)) <> 0 Then
                            dcC.lCommessa = NTSCInt(grvRighe.GetFocusedRowCellValue(ec_commeca))
                        ElseIf NTSCInt(grvRighe.GetFocusedRowCellValue(ec_commeca2)) <> 0 Then
                            dcC.lCommessa = NTSCInt(grvRighe.GetFocusedRowCellValue(ec_commeca2))
                        Else
                            dcC.lCommessa = NTSCInt(edEt_commeca.Text)
                        End If
                        dcC.bAbilitaMultiSelezione = False
                        dcC.lContoCF = NTSCInt(edEt_conto.Text)
                        ' The causale of the row supplies both nTipologia and, through
                        ' GetTipoCollImpiantisti, strTipo. The row's article goes in strCodart.
                        dcC.strTipo = oCleBoll.GetTipoCollImpiantisti(NTSCInt(grvRighe.GetFocusedRowCellValue(ec_causale)))
                        dcC.nTipologia = NTSCInt(grvRighe.GetFocusedRowCellValue(ec_causale))
                        dcC.strCodart = NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart))
                        dcC.bPar1 = True

                        ' PERSONAL816 - Passaggio a MGSUBCOMM
                        NTSZOOM.ZoomStrIn("ZOOMRIGHEPROGETTO", Me.DittaCorrente, dcC)

                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            ' When the row has no job, bChiamatoDaImpianto is True only while
                            ' SetFocusedValue runs, then restored. The job in dcC.lCommessa is
                            ' then written into ec_commeca.
                            If NTSCInt(grvRighe.GetFocusedRowCellValue(ec_commeca)) = 0 Then
                                Me.oCleBoll.bChiamatoDaImpianto = True
                            End If
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                            Me.oCleBoll.bChiamatoDaImpianto = oldSkipTab
                            If NTSCInt(grvRighe.GetFocusedRowCellValue(ec_commeca)) = 0 Then
                                grvRighe.NTSGetCurrentDataRow.Item("ec_commeca") = dcC.lCommessa
                            End If
                        End If

                    ElseIf grvRighe.FocusedColumn.Equals(ec_fase) Then
                        ' The phase lookup needs the row's article, which travels in strTipo.
                        If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                            Me.oApp.MsgBoxInfo(Me.oApp.Tr(Me, 128776115180109856, "Indicare prima il codice articolo"))
                            Exit Sub
                        End If

                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
                        dcC.strTipo = NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart))
                        NTSZOOM.ZoomStrIn("ZOOMARTFASI", Me.DittaCorrente, dcC)
                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If

                    ElseIf grvRighe.FocusedColumn.Equals(ec_commeca) Then
                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
                        ' When bZoomCommessPassaConto is set, the row job lookup also gets the
                        ' header account as filter.
                        If Me.oCleBoll.bZoomCommessPassaConto Then
                            '13/06/17 bMODIFICA FLAG 2017 CR30012 - Aggiunto if per non esclusione conti
                            ' passa da filtro conto
                            dcC.lContoCF = NTSCInt(edEt_conto.Text)
                        End If
                        NTSZOOM.ZoomStrIn("ZOOMCOMMESS", Me.DittaCorrente, dcC)
                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If

                    ElseIf grvRighe.FocusedColumn.Equals(ec_subcommeca) Then
                        ' The row's sub-job lookup needs the row's ec_commeca, passed as
                        ' lCommessa.
                        If NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_commeca)) = 0 Then

                            '04/02/16 ME-25 - Inserita gestione Sottocommesse
                            Me.oApp.MsgBoxInfo(Me.oApp.Tr(Me, 128776115180102000, "Indicare prima il codice commessa"))
                            Exit Sub
                        End If

                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
                        dcC.lCommessa = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_commeca))
                        NTSZOOM.ZoomStrIn("ZOOMSUBCOMM", Me.DittaCorrente, dcC)
                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If

                    ElseIf grvRighe.FocusedColumn.Equals(ec_commeca2) Then
                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
                        ' Same job lookup for the second job column.
                        If Me.oCleBoll.bZoomCommessPassaConto Then
                            ' passa da filtro conto
                            dcC.lContoCF = NTSCInt(edEt_conto.Text)
                        End If
                        NTSZOOM.ZoomStrIn("ZOOMCOMMESS", Me.DittaCorrente, dcC)
                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If
                    ElseIf grvRighe.FocusedColumn.Equals(ec_subcommeca2) Then
                        ' The second sub-job needs a nonzero ec_commeca2, which is used as its
                        ' filter.
                        If NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_commeca2)) = 0 Then
                            Me.oApp.MsgBoxInfo(Me.oApp.Tr(Me, 130863670063756786, "Indicare prima il codice commessa 2"))
                            Exit Sub
                        End If

                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
                        dcC.lCommessa = NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_commeca2))
                        NTSZOOM.ZoomStrIn("ZOOMSUBCOMM", Me.DittaCorrente, dcC)
                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If

                    ElseIf grvRighe.FocusedColumn.Equals(xxo_lottox) Then
                        ' When bSelSoloLottiApertiDaZoom is set, the lot/location selection tool
                        ' handles the lookup instead of ZOOMANALOTTI.
                        If Me.oCleBoll.bSelSoloLottiApertiDaZoom Then
                            'Ha senso farlo solo se il zoom è chiamato nel lotto 
                            Me.tlbSelezLottoUbicaz_ItemClick(Me, Nothing)
                            Exit Sub
                        End If
                        If NTSCStr(Me.grvRighe.GetRowCellValue(Me.grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                            Me.oApp.MsgBoxInfo(Me.oApp.Tr(Me, 128776114956390000, "Indicare prima il codice articolo"))
                            Exit Sub
                        End If
                        NTSZOOM.strIn = NTSCStr(Me.grvRighe.EditingValue)
                        ' The lot lookup passes the article in strTipo, the row's ec_magaz in
                        ' lNumpar, the document date in strDatreg and ec_fase in nAnno.
                        dcC.strTipo = NTSCStr(Me.grvRighe.GetRowCellValue(Me.grvRighe.FocusedRowHandle, ec_codart))
                        dcC.lNumpar = NTSCInt(Me.grvRighe.GetRowCellValue(Me.grvRighe.FocusedRowHandle, ec_magaz))
                        dcC.strDatreg = NTSCDate(Me.edet_datdoc.Text).ToShortDateString()
                        dcC.nAnno = NTSCInt(Me.grvRighe.GetRowCellValue(Me.grvRighe.FocusedRowHandle, ec_fase))
                        NTSZOOM.ZoomStrIn("ZOOMANALOTTI", Me.DittaCorrente, dcC)
                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If

                    ElseIf grvRighe.FocusedColumn.Equals(ec_ubicaz) Then
                        If NTSCStr(Me.grvRighe.GetRowCellValue(Me.grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                            Me.oApp.MsgBoxInfo(Me.oApp.Tr(Me, 128776114971210000, "Indicare prima il codice articolo"))
                            Exit Sub
                        End If
                        NTSZOOM.strIn = NTSCStr(Me.grvRighe.EditingValue)
                        ' The location lookup uses the row's article, its first warehouse ec_magaz
                        ' and its phase.
                        dcC.strTipo = NTSCStr(Me.grvRighe.GetRowCellValue(Me.grvRighe.FocusedRowHandle, ec_codart))
                        dcC.nMagaz = NTSCInt(Me.grvRighe.GetRowCellValue(Me.grvRighe.FocusedRowHandle, ec_magaz))
                        dcC.nAnno = NTSCInt(Me.grvRighe.GetRowCellValue(Me.grvRighe.FocusedRowHandle, ec_fase))
                        NTSZOOM.ZoomStrIn("ZOOMUBICAZ", Me.DittaCorrente, dcC)
                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If
                    ElseIf grvRighe.FocusedColumn.Equals(ec_ubicaz2) Then
                        If NTSCStr(Me.grvRighe.GetRowCellValue(Me.grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                            Me.oApp.MsgBoxInfo(Me.oApp.Tr(Me, 130863671731073706, "Indicare prima il codice articolo"))
                            Exit Sub
                        End If
                        NTSZOOM.strIn = NTSCStr(Me.grvRighe.EditingValue)
                        dcC.strTipo = NTSCStr(Me.grvRighe.GetRowCellValue(Me.grvRighe.FocusedRowHandle, ec_codart))
                        ' For the second location, the row's second warehouse ec_magaz2 replaces
                        ' ec_magaz.
                        dcC.nMagaz = NTSCInt(Me.grvRighe.GetRowCellValue(Me.grvRighe.FocusedRowHandle, ec_magaz2))
                        dcC.nAnno = NTSCInt(Me.grvRighe.GetRowCellValue(Me.grvRighe.FocusedRowHandle, ec_fase))
                        NTSZOOM.ZoomStrIn("ZOOMUBICAZ", Me.DittaCorrente, dcC)
                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If


                    ElseIf grvRighe.FocusedColumn.Equals(ec_codclie) Then
                        ' cambio conto della riga
                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
                        ' The row account lookup is always limited to type "C", whatever the
                        ' document type.
                        dcC.bVisGriglia = True
                        dcC.bTipoProposto = True
                        dcC.nMastro = 0
                        dcC.strTipo = "C"
                        NTSZOOM.ZoomStrIn("ZOOMANAGRA", Me.DittaCorrente, dcC)
                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If

                    ElseIf grvRighe.FocusedColumn.Equals(ec_prezzo) Then
                        ' listini senza IVA
                        If Not ckEt_scorpo.Checked And NTSCInt(edEt_valuta.Text) = 0 Then
                            ' The price column opens the list view in mode 0 only when et_scorpo
                            ' is unchecked and the currency is 0. Otherwise the zoom does nothing.
                            Me.ApriVisualizzaListini(0)
                        End If
                    ElseIf grvRighe.FocusedColumn.Equals(ec_preziva) Then
                        ' listini con IVA
                        If Me.oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" And Not oCleBoll.bTerzista Then
                            ' For et_tipork "T" without bTerzista, both VAT-included and currency
                            ' prices are blocked with an error.
                            Me.oApp.MsgBoxErr(Me.oApp.Tr(Me, 128569600217187500, "Prezzo IVA inclusa non modificabile per le righe di caricho da produzione interno."))
                            Exit Sub
                        End If
                        ' Mode 1 opens only when et_scorpo is checked. Mode 2 below opens only for
                        ' a nonzero currency.
                        If ckEt_scorpo.Checked Then Me.ApriVisualizzaListini(1)
                    ElseIf grvRighe.FocusedColumn.Equals(ec_prezvalc) Then
                        ' listini in valuta
                        If Me.oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" And Not oCleBoll.bTerzista Then
                            Me.oApp.MsgBoxErr(Me.oApp.Tr(Me, 129055183188166190, "Prezzo in valuta non modificabile per le righe di caricho da produzione interno."))
                            Exit Sub
                        End If
                        If NTSCInt(edEt_valuta.Text) <> 0 Then Me.ApriVisualizzaListini(2)

                    ElseIf grvRighe.FocusedColumn.Equals(ec_pmtaskid) Then
                        ' The task lookup is filtered by the row's job, and task type 0,
                        ' allowances and level 2 go into their own members.
                        SetFastZoom(NTSCStr(grvRighe.EditingValue), dcC)
                        NTSZOOM.strIn = NTSCStr(grvRighe.EditingValue)
                        Dim TipoTask As Integer = 0
                        Dim Commessa As Integer = NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_commeca"))
                        Dim Stanziamenti As Boolean = True
                        Dim Liv2 As Boolean = False
                        Dim Vedo11e21 As Boolean = True
                        Dim strTipiStatusPerVisu As String = "1345678BC" ' i tipi (oltre alla raggruppate R) da visualizzare
                        Dim blnTaskRilasciatiMG As Boolean = Me.oCleBoll.bPMSoloTaskRilasciatiMG
                        ' An article code of "D" is passed as empty.
                        Dim codArt As String = IIf(NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart")) = "D", "", NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart"))).ToString ' Aggiunto per Personal 150

                        Dim intContoContr As Integer = NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_contocontr"))
                        Dim Tabrif1 As Integer = 0
                        Dim Tabrif2 As Integer = 0
                        Dim Tabrif4 As Integer = 0
                        Dim Tabrif5 As Integer = 0
                        Dim intCodcena As Integer = NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_codcena"))
                        Dim Conto As Integer = NTSCInt(edEt_conto.Text)
                        Dim intCodClie As Integer = 5
                        Dim speVendita As Integer = 0 '20071011
                        dcC.nTipologia = TipoTask
                        dcC.lCommessa = Commessa
                        dcC.bStanziamenti = Stanziamenti
                        dcC.bLiv2 = Liv2
                        If Me.oCleBoll.bModPM Then
                            ' With bModPM, strTipo is a chain of 13 values joined by ";", and the
                            ' receiving lookup depends on their order. Without it, only the row's
                            ' ec_subcommeca is passed.
                            dcC.strTipo = NTSCStr(Vedo11e21) & ";" & strTipiStatusPerVisu & ";" & NTSCStr(blnTaskRilasciatiMG) & ";" & codArt & ";" & NTSCStr(intContoContr) & ";" & NTSCStr(Tabrif1) & ";" & NTSCStr(Tabrif2) & ";" & NTSCStr(Tabrif4) & ";" & NTSCStr(Tabrif5) & ";" & NTSCStr(intCodcena) & ";" & NTSCStr(Conto) & ";" & NTSCStr(intCodClie) & ";" & NTSCStr(speVendita)
                        Else
                            dcC.strTipo = NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_subcommeca")) 'ME21
                        End If
                        NTSZOOM.ZoomStrIn("ZOOMTASK", Me.DittaCorrente, dcC)
                        If NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                            grvRighe.SetFocusedValue(NTSZOOM.strIn)
                        End If
                    Else
                        Dim dcArt As CLE__CLDP
                        If grvRighe.FocusedColumn.Equals(ec_ciclo) Then

                            ' The cycle is chosen in the FRMDBSECL child form, using its own
                            ' CLE__CLDP with the row's article. The choice comes back in
                            ' dcArt.strOut.
                            dcArt = New CLE__CLDP
                            dcArt.strCodart = NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart"))
                            If dcArt.strCodart.Trim = "" Then
                                Me.oApp.MsgBoxErr(Me.oApp.Tr(Me, 130931154433199851, "Prima indicare il codice articolo"))
                                Exit Sub
                            End If

                            Me.oMenu.RunChild("SytaVan", _
                                    "FRMDBSECL", _
                                   "", Me.DittaCorrente, _
                                   "", _
                                   "BNMGDOCU", _
                                   dcArt, "", True, True)

                            If dcArt.strOut.Trim <> "" Then
                                ' The cycle is written with SetFocusedRowCellValue on ec_ciclo,
                                ' and only for a non-blank result.
                                CType(grvRighe, DevExpress.XtraGrid.Views.Base.ColumnView).SetFocusedRowCellValue(ec_ciclo, dcArt.strOut)
                            End If

                        ElseIf grvRighe.FocusedColumn.Equals(ec_disbasvers) Then
                            NTSZOOM.strIn = ""
                            ' The version lookups are filtered by the row's ec_disbas, or by
                            ' ec_ciclo for cycle versions. strIn starts empty, so a blank result
                            ' is ignored.
                            dcC.strPar1 = NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_disbas"))
                            NTSZOOM.ZoomStrIn("ZOOMVERSDB", Me.DittaCorrente, dcC)
                            If NTSZOOM.strIn.Trim <> "" AndAlso NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                                CType(grvRighe, DevExpress.XtraGrid.Views.Base.ColumnView).SetFocusedRowCellValue(ec_disbasvers, NTSZOOM.strIn)
                            End If

                        ElseIf grvRighe.FocusedColumn.Equals(ec_ciclovers) Then
                            NTSZOOM.strIn = ""
                            dcC.strPar1 = NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_ciclo"))
                            NTSZOOM.ZoomStrIn("ZOOMVERSCICLI", Me.DittaCorrente, dcC)
                            If NTSZOOM.strIn.Trim <> "" AndAlso NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                                CType(grvRighe, DevExpress.XtraGrid.Views.Base.ColumnView).SetFocusedRowCellValue(ec_ciclovers, NTSZOOM.strIn)
                            End If
                        ElseIf grvRighe.FocusedColumn.Equals(ec_codappa) Then
                            NTSZOOM.strIn = ""
                            ' The row lookup takes the header account in strPar3 and the
                            ' destination in strPar4, like the header codappa branch.
                            dcC.strPar3 = Me.edEt_conto.Text
                            If Me.edEt_coddest.Text <> "" OrElse Me.edEt_coddest.Text <> "0" Then dcC.strPar4 = Me.edEt_coddest.Text
                            NTSZOOM.ZoomStrIn("ZOOMTABAPPA", Me.DittaCorrente, dcC)
                            If NTSZOOM.strIn.Trim <> "" AndAlso NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                                CType(grvRighe, DevExpress.XtraGrid.Views.Base.ColumnView).SetFocusedRowCellValue(ec_codappa, NTSZOOM.strIn)
                            End If
                        ElseIf grvRighe.FocusedColumn.Equals(ec_codarfo) Then
                            ' The lookup needs both a header account and a row article. The
                            ' article travels in strCodPdc and the account in lContoCF.
                            If NTSCInt(Me.edEt_conto.Text) = 0 Then
                                Me.oApp.MsgBoxInfo(Me.oApp.Tr(Me, 132484329810798269, "Indicare prima il codice conto."))
                                Exit Sub
                            End If
                            If grvRighe.NTSGetCurrentDataRow Is Nothing OrElse NTSCStr(Me.grvRighe.GetRowCellValue(Me.grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                                Me.oApp.MsgBoxInfo(Me.oApp.Tr(Me, 132484329513742601, "Indicare prima il codice articolo."))
                                Exit Sub
                            End If
                            NTSZOOM.strIn = ""
                            dcC.strCodPdc = NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart"))
                            dcC.lContoCF = NTSCInt(edEt_conto.Text.ToString)
                            NTSZOOM.ZoomStrIn("ZOOMCODARFO", Me.DittaCorrente, dcC)
                            If NTSZOOM.strIn.Trim <> "" AndAlso NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                                CType(grvRighe, DevExpress.XtraGrid.Views.Base.ColumnView).SetFocusedRowCellValue(ec_codarfo, NTSZOOM.strIn)
                            End If

                        ElseIf grvRighe.FocusedColumn.Equals(ec_paeorigv) Then
                            ' edTextTEMP is a scratch editor. A TABSTAT code is chosen, checked
                            ' with ValCodiceDb, and the row gets the tb_siglaiso of the matched
                            ' record, but only if it is non-null and non-blank.
                            Me.edTextTEMP.Text = ""
                            SetFastZoom(edTextTEMP.Text, dcC)
                            NTSZOOM.strIn = ""
                            NTSZOOM.ZoomStrIn("ZOOMTABSTAT", Me.DittaCorrente, dcC)
                            If NTSZOOM.strIn <> "" Then edTextTEMP.Text = NTSZOOM.strIn


                            If Me.oMenu.ValCodiceDb(edTextTEMP.Text, Me.DittaCorrente, "TABSTAT", "S", Nothing, dttC, "", "", "") Then
                                If dttC.Rows.Count > 0 AndAlso Not dttC.Rows(0)("tb_siglaiso").Equals(DBNull.Value) AndAlso
                                    NTSCStr(dttC.Rows(0)("tb_siglaiso")).Trim <> "" Then
                                    grvRighe.SetFocusedValue(NTSCStr(dttC.Rows(0)("tb_siglaiso")))
                                End If
                            End If


                        ElseIf grvRighe.FocusedColumn.Equals(ec_proorig) AndAlso Not Me.oCleBoll.bDocEmesso Then
                            ' This branch runs only when bDocEmesso is False. Otherwise the column
                            ' falls through to NTSCallStandardZoom.
                            Me.edTextTEMP.Text = ""
                            SetFastZoom(edTextTEMP.Text, dcC)
                            NTSZOOM.strIn = ""
                            NTSZOOM.ZoomStrIn("ZOOMTABSTAT", Me.DittaCorrente, dcC)
                            If NTSZOOM.strIn <> "" Then edTextTEMP.Text = NTSZOOM.strIn


                            If Me.oMenu.ValCodiceDb(edTextTEMP.Text, Me.DittaCorrente, "TABSTAT", "S", Nothing, dttC, "", "", "") Then
                                If dttC.Rows.Count > 0 AndAlso Not dttC.Rows(0)("tb_siglaiso").Equals(DBNull.Value) AndAlso
                                    NTSCStr(dttC.Rows(0)("tb_siglaiso")).Trim <> "" Then
                                    grvRighe.SetFocusedValue(NTSCStr(dttC.Rows(0)("tb_siglaiso")))
                                End If
                            End If


                        Else
                            ' Any other grid column uses the standard zoom.
                            NTSCallStandardZoom()
                        End If
                    End If
                Else
                    ' Any focused control that is not the grid uses the standard zoom.
                    NTSCallStandardZoom()
                End If
            End If
            ' After a lookup that ends normally, the table cache is reloaded if focus is on
            ' codese, controp, any of the warehouse editors, or the grid's magaz, magaz2, controp
            ' or codiva column. With Or/And every operand is evaluated.
            If Me.edEt_codese.Focused Or Me.edEt_controp.Focused Or _
                Me.edEt_magaz.Focused Or Me.edEt_magaz2.Focused Or _
                    Me.edEt_magimp.Focused Or _
                        (Me.grRighe.ContainsFocus And _
                            (Me.grvRighe.FocusedColumn.Equals(Me.ec_magaz) Or _
                                Me.grvRighe.FocusedColumn.Equals(Me.ec_magaz2) Or _
                                Me.grvRighe.FocusedColumn.Equals(Me.ec_controp) Or _
                                Me.grvRighe.FocusedColumn.Equals(Me.ec_codiva) _
                            )) _
              Then Me.oCleBoll.CaricaTabelleCache()
        Catch ex As Exception
            ' Any exception in the chain is passed to GestErr with this form, so the handler does
            ' not throw.
            GestErr(ex, Me, "")
        Finally
            ' The flag is reset and dttC released even after an Exit Sub or an exception.
            Me.oCleBoll.bInInsertArticoDaZoom = False
            dttC.Clear()
            dttC.Dispose()
        End Try
    End Sub
#End Region

#End Region

#End Region

End Class
