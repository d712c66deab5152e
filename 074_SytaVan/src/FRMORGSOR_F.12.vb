' Drives a document form. On load it hides the grid columns that are not in its list, builds a
' dataset whose TESTA and CORPO tables feed the header and row binding sources, and restores the
' sort order and toolbar options from per-company settings. On first activation it reads company
' data and restores the last document type, year and series. It then acts on the call parameters:
' it creates a new document, optionally filling it from existing movements, or it opens a given
' document and row. FormatQtaEsistCorpo applies one quantity format to four availability fields,
' and every method hands its exceptions to GestError.
Imports SytaVan.CLN__STD

Partial Public Class FRMORGSOR_F
    Inherits FRM__CHIL

#Region " Designer "

#End Region

#Region " Variabili Dichiarate "

#End Region

#Region " Dichiarazione Variabili Maschera "
#End Region

    ''' <summary>
    ''' Net availability, availability, ordered and committed all get the same format string from
    ''' oCleGsor, each with its own translated label, so the four quantities display alike; if one
    ''' call fails, GestError logs it and the fields after it keep their previous settings.
    ''' </summary>
    Public Overridable Sub FormatQtaEsistCorpo()
        Dim strErr As String
        Try
            edDispNetta.NTSSetParam(oMenu, oApp.Tr(Me, 129048471154378121, "Disponibilità netta"), oCleGsor.strFormatQtaEsistCorpo)
            edDispon.NTSSetParam(oMenu, oApp.Tr(Me, 129048471204535655, "Disponibilità"), oCleGsor.strFormatQtaEsistCorpo)
            edOrdinato.NTSSetParam(oMenu, oApp.Tr(Me, 129048471246099219, "Ordinato"), oCleGsor.strFormatQtaEsistCorpo)
            edImpegnato.NTSSetParam(oMenu, oApp.Tr(Me, 129048471282350147, "Impegnato"), oCleGsor.strFormatQtaEsistCorpo)
        Catch ex As Exception
            strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

#Region " Override "

    Public Overridable Sub FRMORGSOR_F_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErr As String = ""

        Try
            If Me.Modal Then Me.MinimizeBox = False
            Dim oCell As NTSGridColumn
            ' Only the sixteen column names listed stay visible and every other grid column is
            ' hidden; this runs before the bPreload check, so a preloaded form also gets the
            ' reduced column set.
            For Each oCell In grvRighe.Columns
                Select Case oCell.Name
                    Case "ec_riga", _
                         "ec_codart", _
                         "ec_descr", _
                         "ec_unmis", _
                         "ec_colli", _
                         "ec_coleva", _
                         "ec_flevas", _
                         "ec_prezzo", _
                         "ec_scont1", _
                         "ec_scont2", _
                         "ec_datcons", _
                         "ec_confermato", _
                         "ec_stasino", _
                         "ec_valore", _
                         "ec_valoremm", _
                         "ec_note"
                    Case Else
                        oCell.Visible = False

                End Select
            Next oCell
            ' A preloaded form stops here after only the column setup; the Finally block still
            ' restores the default cursor.
            If bPreload Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            CaricaCombo()
            InitControls()

            NTSFormClearDataBinding(Me)

            'Initializing Dataset and DataContainer
            dsGsor = New System.Data.DataSet
            ' Both tables start empty; TESTA is bound to dcGsor for the header and CORPO to
            ' dcGsorRighe for the rows, so controls bound later read from these tables.
            dsGsor.Tables.Add("TESTA")
            dsGsor.Tables.Add("CORPO")
            dcGsor.DataSource = dsGsor.Tables("TESTA")
            dsGsor.AcceptChanges()

            dcGsorRighe.DataSource = dsGsor.Tables("CORPO")
            '---Gestione Stato Iniziale Maschera
            SetStato(0)


            ' The stored sort mode chooses a toolbar button: "1" sorts rows by article code, "2"
            ' by description, and any other value, including the default "0", by row number; the
            ' handler is called with Nothing arguments so the sort is applied now, not just shown
            ' as pressed.
            Dim strOrdina As String = oMenu.GetSettingBusDitt(DittaCorrente, "BNORGSOR", "RECENT", ".", "RecordOrdinaModo", "0", " ", "0")
            Select Case strOrdina
                Case "1"
                    tlbOrdinaRigheCodiceArticolo.Down = True
                    tlbOrdinaRigheCodiceArticolo_ItemClick(Nothing, Nothing)
                Case "2"
                    tlbOrdinaRigheDescrizione.Down = True
                    tlbOrdinaRigheDescrizione_ItemClick(Nothing, Nothing)
                Case Else
                    tlbOrdinaRigheRiga.Down = True
                    tlbOrdinaRigheRiga_ItemClick(Nothing, Nothing)
            End Select

            edEt_datapag.Enabled = False

            ' These three toggles are read under the BSORGSOR key, while the sort mode and
            ' last-document values use BNORGSOR; the stored setting string is assigned straight to
            ' Checked.
            tlbStampaEtichetteFinale.Checked = oMenu.GetSettingBusDitt(DittaCorrente, "BSORGSOR", "RECENT", ".", "ReportStampaEtiFin", "0", " ", "0")

            tlbRiapriDopoSalva.Checked = oMenu.GetSettingBusDitt(DittaCorrente, "BSORGSOR", "RECENT", ".", "RiapriDopoSalva", "0", " ", "0")

            tlbSalvanuovo.Checked = oMenu.GetSettingBusDitt(DittaCorrente, "BSORGSOR", "RECENT", ".", "Salvanuovo", "0", " ", "0")
            ' Calling the handler makes whatever it sets up follow the restored state, which
            ' assigning Checked alone does not trigger.
            tlbSalvanuovo_ItemClick(tlbSalvanuovo, Nothing)

            xx_sel.Visible = True

            ' GctlTipoDoc holds "XYZ" only while GctlSetRoules runs and is emptied right after, so
            ' later code sees no document type.
            GctlTipoDoc = "XYZ"

            GctlSetRoules()

            GctlTipoDoc = ""

        Catch ex As Exception
            strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    Public Overridable Sub FRMORGSOR_T_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Dim strErr As String
        Dim drw As DataRow
        Dim dttMotrans As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            ' If LeggiDatiDitta returns False nothing else happens, though the Finally block still
            ' runs.
            If Not (LeggiDatiDitta()) Then
                Exit Sub
            End If

            ' "R" is the default when no last type is stored; if the stored code is not in the
            ' combo, SelectedIndex stays -1 and the first entry is taken.
            cbTipoDoc.SelectedValue = oMenu.GetSettingBusDitt(DittaCorrente, "BNORGSOR", "Recent", ".", "LastTipoDoc", " ", " ", "R")
            If cbTipoDoc.SelectedIndex = -1 Then cbTipoDoc.SelectedIndex = 0


            edAnnoDoc.Text = oMenu.GetSettingBusDitt(DittaCorrente, "BNORGSOR", "Recent", ".", "LastAnnoDoc", Now.Year.ToString, " ", Now.Year.ToString)
            ' PadLeft(1) keeps the series at least one character long, so an empty stored value
            ' becomes a single space.
            edSerieDoc.Text = oMenu.GetSettingBusDitt(DittaCorrente, "BNORGSOR", "Recent", ".", "LastSerieDoc", " ", " ", " ").PadLeft(1)


            ' The handler is invoked directly so its work runs for the restored type even when
            ' setting SelectedValue raised no change event.
            cbTipoDoc_SelectedIndexChanged(cbTipoDoc, Nothing)
            '---Gestione Apertura direttamente i juventix
            If Not (oCallParams Is Nothing) Then
                If Not (oCallParams.strParam = "") Then
                    '---Gestione Automatismo da gestione movimenti non evasi   
                    Dim arrParam() As String = oCallParams.strParam.Split(Chr(59))
                    Select Case arrParam(0).Trim.ToUpper
                        Case "NUOV"

                            If tlbNuovo.Visible And tlbNuovo.Enabled Then
                                ' A type code missing from the combo source stops the whole
                                ' automation; the code is concatenated into the Select filter
                                ' between quotes.
                                If cbTipoDoc.DataSource.Select("cod = '" & arrParam(1) & "'").Length = 0 Then Exit Sub
                                cbTipoDoc.SelectedValue = arrParam(1)
                                If cbTipoDoc.SelectedIndex = -1 Then
                                    cbTipoDoc.SelectedIndex = 0
                                Else
                                    edSerieDoc.Text = arrParam(2)
                                    tlbNuovo_ItemClick(tlbNuovo, Nothing)
                                    ' tlbNuovo_ItemClick must have created a header row in dttET;
                                    ' without one the fields below have nowhere to go, so the
                                    ' method stops.
                                    If oCleGsor.dttET.Rows.Count = 0 Then Exit Sub
                                    edEt_conto.NTSTextDB = NTSCInt(arrParam(3)).ToString
                                    edEt_tipobf.NTSTextDB = NTSCInt(arrParam(4)).ToString
                                    edEt_codpaga.NTSTextDB = NTSCInt(arrParam(7)).ToString
                                    edEt_riferim.NTSTextDB = arrParam(8)


                                    ' Rows are only loaded once OkTestata accepts the header just
                                    ' filled in.
                                    If Not oCleGsor.OkTestata Then Exit Sub
                                    '----Saltiamo eventuali decodificazioni automatiche del barcode.
                                    oCleGsor.bDisabilitaDecodificaBarcode = True
                                    ' Field 6 selects the movements read into dttMotrans; each
                                    ' becomes a new CORPO row with its mo_ values copied into the
                                    ' matching ec_ columns.
                                    If oCleGsor.GetMotransDaGestNuov(NTSCInt(arrParam(6)), dttMotrans) Then
                                        For Each drw In dttMotrans.Rows
                                            dsGsor.Tables("CORPO").Rows.Add(dsGsor.Tables("CORPO").NewRow)
                                            With dsGsor.Tables("CORPO").Rows(dsGsor.Tables("CORPO").Rows.Count - 1)
                                                .Item("codditt") = "."
                                                .Item("codditt") = DittaCorrente
                                                .Item("ec_magaz") = drw("mo_magaz")
                                                .Item("ec_magaz2") = drw("mo_magaz2")
                                                .Item("ec_codart") = drw("mo_codart")
                                                .Item("ec_fase") = drw("mo_fase")
                                                .Item("ec_datcons") = drw("mo_datcons")
                                                .Item("ec_unmis") = drw("mo_unmis")
                                                .Item("ec_descr") = drw("mo_descr")
                                                .Item("ec_colli") = drw("mo_colli")
                                                .Item("ec_quant") = drw("mo_quant")
                                                .Item("ec_preziva") = drw("mo_preziva")
                                                .Item("ec_prezvalc") = drw("mo_prezvalc")
                                                .Item("ec_prezzo") = drw("mo_prezzo")
                                                .Item("ec_scont1") = drw("mo_scont1")
                                                .Item("ec_scont2") = drw("mo_scont2")
                                                .Item("ec_scont3") = drw("mo_scont3")
                                                .Item("ec_scont4") = drw("mo_scont4")
                                                .Item("ec_scont5") = drw("mo_scont5")
                                                .Item("ec_scont6") = drw("mo_scont6")
                                                .Item("ec_codiva") = drw("mo_codiva")
                                                .Item("ec_commen") = drw("mo_commen")
                                                .Item("ec_note") = drw("mo_note")
                                                .Item("ec_controp") = drw("mo_controp")
                                                .Item("ec_stasino") = drw("mo_stasino")
                                                .Item("ec_provv") = drw("mo_provv")
                                                .Item("ec_provv2") = drw("mo_provv2")
                                                .Item("ec_prelist") = drw("mo_prelist")
                                                .Item("ec_codcfam") = drw("mo_codcfam")
                                                .Item("ec_commeca") = drw("mo_commeca")
                                                .Item("ec_subcommeca") = drw("mo_subcommeca")
                                                .Item("ec_codcena") = drw("mo_codcena")
                                                .Item("ec_coddivi") = drw("mo_coddivi")
                                                .Item("ec_desint") = drw("mo_desint")
                                                .Item("ec_codvuo") = drw("mo_codvuo")
                                                .Item("ec_confermato") = drw("mo_confermato")
                                                .Item("ec_lotto") = drw("mo_lotto")
                                                .Item("ec_ricimp") = drw("mo_ricimp")
                                                .Item("ec_misura1") = drw("mo_misura1")
                                                .Item("ec_misura2") = drw("mo_misura2")
                                                .Item("ec_misura3") = drw("mo_misura3")
                                                .Item("ec_umprz") = drw("mo_umprz")
                                                .Item("ec_matric") = drw("mo_matric")
                                                .Item("ec_datini") = drw("mo_datini")
                                                .Item("ec_datfin") = drw("mo_datfin")
                                            End With
                                            ' RecordSalva gets the last index of oCleGsor.dttEC,
                                            ' which the loop treats as the row just appended; when
                                            ' it returns False that row is deleted, so a rejected
                                            ' movement leaves no line in the document.
                                            If Not oCleGsor.RecordSalva(oCleGsor.dttEC.Rows.Count - 1, False, Nothing) Then
                                                oCleGsor.dttEC.Rows(oCleGsor.dttEC.Rows.Count - 1).Delete()
                                            End If
                                        Next drw
                                    End If
                                End If
                            End If

                        Case "NUOD"

                            If tlbNuovo.Visible And tlbNuovo.Enabled Then
                                If cbTipoDoc.DataSource.Select("cod = '" & arrParam(1) & "'").Length = 0 Then Exit Sub
                                cbTipoDoc.SelectedValue = arrParam(1)
                                If cbTipoDoc.SelectedIndex = -1 Then
                                    cbTipoDoc.SelectedIndex = 0
                                Else
                                    ' NUOD sets the year rather than the series and, once the
                                    ' header exists, fills only the account.
                                    edAnnoDoc.Text = NTSCInt(arrParam(2)).ToString
                                    tlbNuovo_ItemClick(tlbNuovo, Nothing)
                                    If oCleGsor.dttET.Rows.Count = 0 Then Exit Sub
                                    If bPreload Then
                                        edEt_caustra.Text = "0"
                                    End If
                                    edEt_conto.NTSTextDB = NTSCInt(arrParam(3)).ToString
                                End If
                            End If

                        Case Else
                            ' Opening needs the Apri button to be visible and enabled; otherwise
                            ' the parameters are ignored.
                            If tlbApri.Visible And tlbApri.Enabled Then
                                If cbTipoDoc.DataSource.Select("cod = '" & arrParam(1) & "'").Length = 0 Then Exit Sub
                                cbTipoDoc.SelectedValue = arrParam(1)
                                If cbTipoDoc.SelectedIndex = -1 Then
                                    cbTipoDoc.SelectedIndex = 0
                                Else
                                    edAnnoDoc.Text = NTSCInt(arrParam(2)).ToString
                                    edSerieDoc.Text = arrParam(3)
                                    edNumDoc.Text = NTSCInt(arrParam(4)).ToString
                                    tlbApri_ItemClick(tlbApri, Nothing)
                                End If

                                ' The row in field 5 is searched only when that field is
                                ' present.
                                If arrParam.Length > 5 Then
                                    ' This block runs even when the type fell back to the first
                                    ' entry and no document was opened. It shows the rows page and
                                    ' scans the rows from the first. For example, field 5 "3"
                                    ' moves the position to the first row whose ec_riga is 3, and
                                    ' with no match the position stays where it was.
                                    tsGsor.SelectedTabPageIndex = 1
                                    grRighe.Focus()

                                    Dim mel% = 0
                                    Dim c As Integer
                                    Dim mel2% = dcGsorRighe.List.Count - 1
                                    For c = mel% To mel2%
                                        If NTSCInt(CType(dcGsorRighe.Item(c), System.Data.DataRowView)("ec_riga")) = NTSCInt(arrParam(5)) Then
                                            dcGsorRighe.Position = c
                                            Exit For
                                        End If
                                    Next

                                End If
                            End If

                    End Select
                Else

                    ' With no string parameter, a nonzero dPar1 becomes the proposed account;
                    ' otherwise a list passed in ctlPar1 becomes dttOpens and one of its documents
                    ' is opened.
                    If Not (oCallParams.dPar1 = 0) Then
                        lContoProposto = NTSCInt(oCallParams.dPar1)
                    ElseIf Not (oCallParams.ctlPar1 Is Nothing) Then
                        bNoResetDttOpens = True
                        dttOpens = oCallParams.ctlPar1
                        ' strPar5 holds type;year;series;number, and a row matches only when all
                        ' four equal its column text exactly, so "7" and "07" do not match.
                        Dim array() As String = oCallParams.strPar5.Split(Chr(59))
                        Dim trovato As Boolean = False
                        Dim lRowsFind As Integer
                        For lRowsFind = 0 To dttOpens.Rows.Count - 1
                            If array(0) = dttOpens.Rows(lRowsFind)("td_tipork").ToString _
                                        And array(1) = dttOpens.Rows(lRowsFind)("td_anno").ToString _
                                        And array(2) = dttOpens.Rows(lRowsFind)("td_serie").ToString _
                                        And array(3) = dttOpens.Rows(lRowsFind)("td_numord").ToString Then

                                cbTipoDoc.SelectedValue = dttOpens.Rows(lRowsFind)("td_tipork").ToString
                                edAnnoDoc.Text = dttOpens.Rows(lRowsFind)("td_anno").ToString
                                edSerieDoc.Text = dttOpens.Rows(lRowsFind)("td_serie").ToString
                                edNumDoc.Text = dttOpens.Rows(lRowsFind)("td_numord").ToString


                                tlbApri_ItemClick(tlbApri, Nothing)

                                trovato = True
                                Exit For
                            End If
                        Next lRowsFind
                        ' With no match the first listed document is opened instead; an empty list
                        ' makes Rows(0) throw, which ends in the Catch below.
                        If Not (trovato) Then
                            cbTipoDoc.SelectedValue = dttOpens.Rows(0)("td_tipork").ToString
                            edAnnoDoc.Text = dttOpens.Rows(0)("td_anno").ToString
                            edSerieDoc.Text = dttOpens.Rows(0)("td_serie").ToString
                            edNumDoc.Text = dttOpens.Rows(0)("td_numord").ToString
                            tlbApri_ItemClick(tlbApri, Nothing)

                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            ' dttMotrans is cleared on every exit path, including the early Exit Sub returns
            ' inside the Try.
            dttMotrans.Clear()
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region


End Class
