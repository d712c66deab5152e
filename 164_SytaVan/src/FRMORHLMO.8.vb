' Lets the user pick order or commitment rows from the MOVORD table and hands them back to the
' caller as a DataTable in oParam.oParam. Load reads saved check-box settings and the caller's
' filters from oParam, then runs the first search. The search calls oCleHlmo.GetData to fill
' dsHlmo, which the grid shows through dcHlmo. Confirm copies the rows marked xx_seleziona = 'S'
' into a clone of MOVORD and clears bCancel, while Cancel, or any close with bCancel still set,
' leaves oParam.oParam as Nothing. Other toolbar buttons open the current row in a child program
' through oMenu.RunChild, then reload the grid and move back to the same row.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Partial Public Class FRMORHLMO
    Inherits FRM__CHIL


#Region " Comandi Form"

    ''' <summary>
    ''' Order matters here: bAbilitaStart becomes True only just before the explicit
    ''' cmdRicerca_Click call, so any earlier call to the search handler returns at its first line,
    ''' and bOnLoading stays True until search and preselection have both run.
    ''' </summary>
    Public Overridable Sub FRMORHLMO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim ii As Integer
            bOnLoading = True
            '
            Call InitControls()
            '
            xx_articopadre.Visible = False
            xx_desarticopadre.Visible = False
            '
            nTipoZoom = oParam.nTipologia
            '
            'In edit modifica***********************************
            CType(oCleHlmo, CLE__BASN).strDittaCorrente = DittaCorrente
            ' oParam.nMastro is compared as text, so GctlTipoDoc is settled before GctlSetRoules
            ' and GctlApplicaDefaultValue read it.
            GctlTipoDoc = oParam.nMastro.ToString
            If GctlTipoDoc = " " Then
                GctlTipoDoc = "999" ' vuol dire che l'utente non ha voluto indicare la tipologia
            End If
            GctlSetRoules()
            ' Saved settings use "S" for confirmed rows only and "-1" for ckNoFigliKit; the
            ' defaults "N" and "0" leave both boxes unchecked when nothing is stored.
            ckConfermato.Checked = (oMenu.GetSettingBus("BSORHLMO", "RECENT", ".", "SoloRigheConfermate", "N", " ", "N") = "S")
            ckNoFigliKit.Checked = (oMenu.GetSettingBus("BSORHLMO", "RECENT", ".", "ckNoFigliKit", "0", " ", "0") = "-1")
            GctlApplicaDefaultValue(False)
            ' With no article code from the caller, the article filter is unchecked and locked, so
            ' every search passes an empty article code to GetData.
            If oParam.strCodart <> "" Then
                ckArticolo.Checked = True
            Else
                ckArticolo.Checked = False
                ckArticolo.Enabled = False
            End If
            bAbilitaStart = True
            ' A commessa of 0 leaves the commessa box and text in their designer state, so the
            ' commessa filter stays whatever the form defines.
            If oParam.lCommessa <> 0 Then
                edCommeca.Text = oParam.lCommessa.ToString
                ckCommeca.Checked = True
            End If
            ' First load of the grid; if GetData returns False the form closes from inside this
            ' call.
            Call cmdRicerca_Click(Me, Nothing)
            ValutaTipoDocumento()
            '
            If nTipoZoom <> 0 And oParam.strCodart <> "" Then
                If oParam.dImporto <> 0 Then
                    PreSelQuantita(oParam.dImporto)
                End If
            End If
            bOnLoading = False
            ' In FRIENDLY mode the MRP navigation button, the commessa and appro filters, and the
            ' extended columns are hidden: phase, quapre, scont3-6, commessa, subcommessa, parent
            ' article, appro, and the mo_quant, mo_quaeva, mo_quapre and xx_quadaeva series 01 to
            ' 24.
            If FRIENDLY Then
                cmdNavigazione.Visible = False
                ckCommeca.Visible = False
                edCommeca.Visible = False
                lbCommeca.Visible = False
                ckAppro.Visible = False
                edAppro.Visible = False
                lbAppro.Visible = False
                mo_fase.Visible = False
                mo_quapre.Visible = False
                mo_scont3.Visible = False
                mo_scont4.Visible = False
                mo_scont5.Visible = False
                mo_scont6.Visible = False
                mo_commeca.Visible = False
                xx_commeca.Visible = False
                mo_subcommeca.Visible = False
                xx_articopadre.Visible = False
                xx_desarticopadre.Visible = False
                xx_codappr.Visible = False
                xx_desappr.Visible = False
                mo_quant01.Visible = False
                mo_quant02.Visible = False
                mo_quant03.Visible = False
                mo_quant04.Visible = False
                mo_quant05.Visible = False
                mo_quant06.Visible = False
                mo_quant07.Visible = False
                mo_quant08.Visible = False
                mo_quant09.Visible = False
                mo_quant10.Visible = False
                mo_quant11.Visible = False
                mo_quant12.Visible = False
                mo_quant13.Visible = False
                mo_quant14.Visible = False
                mo_quant15.Visible = False
                mo_quant16.Visible = False
                mo_quant17.Visible = False
                mo_quant18.Visible = False
                mo_quant19.Visible = False
                mo_quant20.Visible = False
                mo_quant21.Visible = False
                mo_quant22.Visible = False
                mo_quant23.Visible = False
                mo_quant24.Visible = False
                mo_quaeva01.Visible = False
                mo_quaeva02.Visible = False
                mo_quaeva03.Visible = False
                mo_quaeva04.Visible = False
                mo_quaeva05.Visible = False
                mo_quaeva06.Visible = False
                mo_quaeva07.Visible = False
                mo_quaeva08.Visible = False
                mo_quaeva09.Visible = False
                mo_quaeva10.Visible = False
                mo_quaeva11.Visible = False
                mo_quaeva12.Visible = False
                mo_quaeva13.Visible = False
                mo_quaeva14.Visible = False
                mo_quaeva15.Visible = False
                mo_quaeva16.Visible = False
                mo_quaeva17.Visible = False
                mo_quaeva18.Visible = False
                mo_quaeva19.Visible = False
                mo_quaeva20.Visible = False
                mo_quaeva21.Visible = False
                mo_quaeva22.Visible = False
                mo_quaeva23.Visible = False
                mo_quaeva24.Visible = False
                mo_quapre01.Visible = False
                mo_quapre02.Visible = False
                mo_quapre03.Visible = False
                mo_quapre04.Visible = False
                mo_quapre05.Visible = False
                mo_quapre06.Visible = False
                mo_quapre07.Visible = False
                mo_quapre08.Visible = False
                mo_quapre09.Visible = False
                mo_quapre10.Visible = False
                mo_quapre11.Visible = False
                mo_quapre12.Visible = False
                mo_quapre13.Visible = False
                mo_quapre14.Visible = False
                mo_quapre15.Visible = False
                mo_quapre16.Visible = False
                mo_quapre17.Visible = False
                mo_quapre18.Visible = False
                mo_quapre19.Visible = False
                mo_quapre20.Visible = False
                mo_quapre21.Visible = False
                mo_quapre22.Visible = False
                mo_quapre23.Visible = False
                mo_quapre24.Visible = False
                xx_quadaeva01.Visible = False
                xx_quadaeva02.Visible = False
                xx_quadaeva03.Visible = False
                xx_quadaeva04.Visible = False
                xx_quadaeva05.Visible = False
                xx_quadaeva06.Visible = False
                xx_quadaeva07.Visible = False
                xx_quadaeva08.Visible = False
                xx_quadaeva09.Visible = False
                xx_quadaeva10.Visible = False
                xx_quadaeva11.Visible = False
                xx_quadaeva12.Visible = False
                xx_quadaeva13.Visible = False
                xx_quadaeva14.Visible = False
                xx_quadaeva15.Visible = False
                xx_quadaeva16.Visible = False
                xx_quadaeva17.Visible = False
                xx_quadaeva18.Visible = False
                xx_quadaeva19.Visible = False
                xx_quadaeva20.Visible = False
                xx_quadaeva21.Visible = False
                xx_quadaeva22.Visible = False
                xx_quadaeva23.Visible = False
                xx_quadaeva24.Visible = False
            End If
        Catch ex As Exception
            ' Any setup error is passed to GestError, and the Finally block puts the cursor back
            ' to default either way.
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Cursor = Cursors.Default

        End Try
    End Sub

    ''' <summary>
    ''' Only a bare F9, with no Ctrl, Alt or Shift held, runs the same path as the Confirm button,
    ''' including its Salva check.
    ''' </summary>
    Public Overridable Sub FRMORHLMO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim ctl As Control = Nothing
        Try
            If e.KeyCode = Keys.F9 And Not e.Control And Not e.Alt And Not e.Shift Then
                cmdConferma_Click(cmdConferma, Nothing)
            End If
        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' bCancel is set to False only in cmdConferma_Click after the result table is stored, so every
    ''' other way of closing wipes the returned value here.
    ''' </summary>
    Public Overridable Sub FRMORHLMO_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If bCancel Then oParam.oParam = Nothing
        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " Comandi ToolBar"

    ''' <summary>
    ''' The search empties dsHlmo before calling GetData, so a failed load leaves no stale rows
    ''' behind even though the form then closes.
    ''' </summary>
    Public Overridable Sub cmdRicerca_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRicerca.Click
        Try
            If Not bAbilitaStart Then Exit Sub
            dsHlmo.Clear()
            Me.Cursor = Cursors.WaitCursor
            ' Unchecked commessa and appro filters send 0. The description's ? and * are turned
            ' into the SQL LIKE wildcards _ and %, so "BUL*?" is sent as "BUL%_".
            ' xx_articopadre.Visible is passed as a flag, and Load sets it to False.
            If Not oCleHlmo.GetData(oParam.oParam, oParam.strTipo, oParam.nAnno, oParam.strAlfpar, oParam.lNumreg, bModTco, _
                                    NTSCInt(IIf(ckCommeca.Checked, edCommeca.Text, 0)), _
                                    NTSCInt(IIf(ckAppro.Checked(), edAppro.Text, 0)), ckConfermato.Checked, _
                                     oParam.strDescr.Replace("?", "_").Replace("*", "%"), IIf(ckArticolo.Checked, oParam.strCodart, "").ToString, _
                                     oParam.nFase, xx_articopadre.Visible, oParam.bFlag1, dsHlmo, ckNoFigliKit.Checked) Then
                Me.Close()
                Exit Sub
            End If
            ' The grid is unbound before dcHlmo points at the new table. AcceptChanges marks the
            ' loaded rows as unchanged, so only edits made after loading count as changes.
            grHlmo.DataSource = Nothing
            dcHlmo.DataSource = dsHlmo.Tables("MOVORD")
            dsHlmo.AcceptChanges()
            grHlmo.DataSource = dcHlmo
            If grvHlmo.RowCount > 0 Then grHlmo.Focus()
            ' The focused-row handler is called directly with Nothing as its args, even when the
            ' grid is empty, so it must cope with a null e.
            grvHlmo_NTSFocusedRowChanged(grvHlmo, Nothing)
        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Confirm builds the result table; it returns without closing when Salva fails or nothing is
    ''' ticked.
    ''' </summary>
    Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Dim dvRow() As DataRow = Nothing
        Dim dtTemp As New DataTable
        Dim drRowFilter, drRowFigliKit As DataRow
        Try
            Me.Cursor = Cursors.WaitCursor

            If Not Salva() Then Exit Sub

            ' Select both filters and sorts: the chosen rows come back ordered by anno, serie,
            ' numord and riga, whatever order the grid shows.
            dvRow = dsHlmo.Tables("MOVORD").Select("xx_seleziona = 'S'", "mo_anno, mo_serie, mo_numord, mo_riga")
            If dvRow.Length = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129137215554062684, "Selezionare almeno una riga prima di confermare."))
                Exit Sub
            End If

            'Creo la datatable che verrà restituita
            dtTemp = dsHlmo.Tables("MOVORD").Clone

            'Importo in dtTemp solo le righe selezionate
            For Each drRowFilter In dvRow
                dtTemp.ImportRow(drRowFilter)
                ' When ckNoFigliKit is checked and a row has a non-blank mo_flkit, the rows
                ' returned by oCleHlmo.TrovaFigliKit are added right after that row, so dtTemp
                ' keeps each parent followed by its extra rows rather than one sort order.
                If ckNoFigliKit.Checked AndAlso NTSCStr(drRowFilter("mo_flkit")).Trim <> "" Then
                    For Each drRowFigliKit In oCleHlmo.TrovaFigliKit(drRowFilter).Rows
                        dtTemp.ImportRow(drRowFigliKit)
                    Next
                End If
            Next

            ' The grid table is emptied before closing. AcceptChanges on dtTemp resets the row
            ' states that ImportRow copied, so the caller gets every row as Unchanged.
            dsHlmo.Tables("MOVORD").Clear()
            dsHlmo.Tables("MOVORD").AcceptChanges()
            dtTemp.AcceptChanges()

            'Restituisco il dataset
            oParam.oParam = dtTemp

            ' Only when the document-details panel is visible do the type, year and series chosen
            ' on the form overwrite the caller's values in oParam.
            If frmEstremiDoc.Visible Then
                oParam.strTipo = cbTipoRk.SelectedValue
                oParam.nAnno = NTSCInt(edAnno.Text)
                oParam.strAlfpar = edSerie.Text
            End If
            bCancel = False

            Me.Close()
        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Cancel drops the result straight away without calling Salva, so edits on the current row are
    ''' not saved.
    ''' </summary>
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        oParam.oParam = Nothing
        Me.Close()
    End Sub

    ''' <summary>
    ''' This walks the grid view's rows by index, so it marks only the rows the view currently
    ''' shows; cmdDeseleziona_Click walks every row of MOVORD, including rows filtered out of view.
    ''' </summary>
    Public Overridable Sub cmdSeleziona_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSeleziona.Click
        Try
            Dim ii As Integer
            'Selezione il valore del checkbox per tutte le righe
            For ii = 0 To grvHlmo.RowCount - 1
                grvHlmo.GetDataRow(ii)("xx_seleziona") = "S"
            Next
        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdDeseleziona_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDeseleziona.Click
        Try
            Dim dr As DataRow
            For Each dr In dsHlmo.Tables("MOVORD").Rows
                dr("xx_seleziona") = "N"
            Next
        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' NTSRipristinaRigaCorrenteBefore can stop the restore. Otherwise the current position and the
    ''' active filter are passed to oCleHlmo.Ripristina, and the grid is refreshed afterwards.
    ''' </summary>
    Public Overridable Sub cmdRipristina_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRipristina.Click
        Try
            If Not grvHlmo.NTSRipristinaRigaCorrenteBefore(dcHlmo, True) Then Exit Sub
            oCleHlmo.Ripristina(dcHlmo.Position, dcHlmo.Filter)
            grvHlmo.NTSRipristinaRigaCorrenteAfter()
        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The MRP navigation opens BSDBNMRP for the current row, but only when mo_tipork is one of $,
    ''' O, H, X, R or V.
    ''' </summary>
    Public Overridable Sub cmdNavigazione_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNavigazione.Click
        Dim dvrCurr As DataRow
        Dim strMenuParam As String = ""
        Dim stridnome As String
        Dim strDescrizione As String

        Try
            If grvHlmo.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            dvrCurr = grvHlmo.NTSGetCurrentDataRow

            If dvrCurr("mo_tipork").ToString <> "$" And dvrCurr("mo_tipork").ToString <> "O" And dvrCurr("mo_tipork").ToString <> "H" And _
                dvrCurr("mo_tipork").ToString <> "X" And dvrCurr("mo_tipork").ToString <> "R" And dvrCurr("mo_tipork").ToString <> "V" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128583594683593750, "Funzione non disponibile per questo tipo di ordine/impegno."))
                Exit Sub
            End If

            ' Parameter string for the child program. The year is not padded, numbers are padded
            ' to 9 digits, the article is right-padded to CodartMaxLen and the phase to 4 digits.
            ' For example, tipork O, anno 7, serie A, numord 125, riga 3, fase 2 gives
            ' "O;O;7;A;000000125;000000003;" plus the padded article, then ";0002".
            strMenuParam = "O;" & dvrCurr("mo_tipork").ToString & ";" & NTSCInt(dvrCurr("mo_anno")).ToString & _
                ";" & dvrCurr("mo_serie").ToString & ";" & NTSCInt(dvrCurr("mo_numord")).ToString.PadLeft(9, "0") & _
                ";" & NTSCInt(dvrCurr("mo_riga")).ToString.PadLeft(9, "0") & ";" & dvrCurr("mo_codart").ToString.PadRight(CodartMaxLen) & _
                ";" & NTSCInt(dvrCurr("mo_fase")).ToString.PadLeft(4, "0")

            stridnome = "BSDBNMRP"
            strDescrizione = "Navigazione MRP"

            oMenu.RunChild(stridnome, _
                           "CLSDBNMRP", _
                           oApp.Tr(Me, 128583595124687500, strDescrizione), _
                           DittaCorrente, _
                           "", "", Nothing, strMenuParam, True, True)
            dvrCurr = Nothing

        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdApriOrdine_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApriOrdine.Click
        Dim strOrder As String = ""
        Dim nAnno As Integer = 0, nRiga As Integer = 0
        Dim strSerie As String = ""
        Dim nNumord As Integer = 0
        Dim nNumordNew As Integer = 0
        Dim i As Integer, ii As Integer
        Dim strMenuParam As String = ""
        Dim stridnome, strDescrizione As String
        Dim strPathRun As String
        Dim strRemoteNamespaceRun As String
        Dim strRemoteClassRun As String
        Dim strDescrizioneRun As String
        Dim strIdnomeRun As String

        Try
            If grvHlmo.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            ' A "Y" type is turned into "H". strOrder keeps the converted value for every later
            ' step, including the row comparisons used to put the grid back on the same row.
            strOrder = NTSCStr(grvHlmo.NTSGetCurrentDataRow("mo_tipork"))
            If strOrder = "Y" Then
                strOrder = "H"
            End If
            'Serie e numord sono il riferimento alla datarow dalla quale riprendiamo alcune informazioni
            nAnno = NTSCInt(grvHlmo.NTSGetCurrentDataRow("mo_anno"))
            strSerie = NTSCStr(grvHlmo.NTSGetCurrentDataRow("mo_serie"))
            nNumord = NTSCInt(grvHlmo.NTSGetCurrentDataRow("mo_numord"))
            nRiga = NTSCInt(grvHlmo.NTSGetCurrentDataRow("mo_riga"))
            'Se di tipo B richiamo funz retail    invio il tipo, l'anno, la serie e il numord
            If oCleHlmo.IsDocRetail(DittaCorrente, strOrder, nAnno, strSerie, nNumord) Then
                strMenuParam = "APRI;" & strOrder & ";" & nAnno.ToString.PadLeft(4, "0") & _
                ";" & strSerie & ";" & nNumord.ToString.PadLeft(9, "0") & ";"

                stridnome = "BSORGSOR"
                strDescrizione = "Gestione ordini/impegno"

                oMenu.RunChild(stridnome, _
                               "CLSORGSOR", _
                               oApp.Tr(Me, 129665133528349610, strDescrizione), _
                               DittaCorrente, _
                               "", "", Nothing, strMenuParam, True, True)
            Else
                If oCleHlmo.IsDocRetailNew(DittaCorrente, strOrder, nAnno, strSerie, nNumord) Then
                    'Se di tipo B richiamo funz retail    invio il tipo, l'anno, la serie e il numord
                    'Stesso codice di FRMORHRTL
                    strMenuParam = "APRI;" & strOrder & ";" & nAnno.ToString.PadLeft(4, "0") & _
                        ";" & strSerie & ";" & nNumord.ToString.PadLeft(9, "0") & ";"
                    strIdnomeRun = "BNREGSRE"
                    strPathRun = "SytaVan"
                    strRemoteClassRun = "FRMREGSRE"
                    strDescrizioneRun = "Gestione retail"
                    strRemoteNamespaceRun = ""
                    oMenu.RunChild(strPathRun, _
                                   strRemoteClassRun, _
                                   strDescrizioneRun, _
                                   DittaCorrente, _
                                   strRemoteNamespaceRun, strIdnomeRun, Nothing, strMenuParam, True, True)
                    '
                Else
                    'Se di qualunque altro tipo richiamo funz ordini    invio il tipo, l'anno, la serie e il numord
                    strMenuParam = "APRI;" & strOrder & ";" & nAnno.ToString.PadLeft(4, "0") & _
                        ";" & strSerie & ";" & nNumord.ToString.PadLeft(9, "0") & ";"

                    stridnome = "BSORGSOR"
                    strDescrizione = "Gestione ordini/impegno"

                    oMenu.RunChild(stridnome, _
                                   "CLSORGSOR", _
                                   oApp.Tr(Me, 130574249678170428, strDescrizione), _
                                   DittaCorrente, _
                                   "", "", Nothing, strMenuParam, True, True)
                End If
            End If

            ' The grid reloads as soon as RunChild returns, so changes made in the child program
            ' show here. The row lookup below then works on the reloaded list.
            cmdRicerca_Click(Me, Nothing)

            If dcHlmo.List.Count = 0 Then
                Exit Sub
            End If

            'RECUPERO IL NUMERO DI ORDINE DOPO GLI AGGIORNAMENTI
            If Not oCleHlmo.EsisteOrdineImpegno(strOrder, nAnno, strSerie, nNumord, nRiga, nNumordNew) Then
                Exit Sub
            End If

            ' A nonzero nNumordNew means the order line still exists, so the match needs all five
            ' keys including riga. Each field is compared as text against the integer's ToString,
            ' e.g. mo_numord 125 matches "125".
            If Not nNumordNew = 0 Then
                For i = 0 To dcHlmo.List.Count - 1
                    'riposiziono il cursore sulla stessa riga dell'ordine
                    If CType(dcHlmo.Item(i), DataRowView)("mo_tipork").ToString = strOrder And _
                        CType(dcHlmo.Item(i), DataRowView)("mo_anno").ToString = nAnno.ToString And _
                        CType(dcHlmo.Item(i), DataRowView)("mo_serie").ToString = strSerie And _
                        CType(dcHlmo.Item(i), DataRowView)("mo_numord").ToString = nNumord.ToString And _
                        CType(dcHlmo.Item(i), DataRowView)("mo_riga").ToString = nRiga.ToString Then
                        dcHlmo.Position = i
                        Exit For
                    End If
                Next
            Else
                'se nNumOrdNew è zero vuol dire che abbiamo cancellato la riga sull'ordine e facciamo riposizionare il cursore sull'ordine
                For ii = 0 To dcHlmo.List.Count - 1
                    If CType(dcHlmo.Item(ii), DataRowView)("mo_tipork").ToString = strOrder And _
                        CType(dcHlmo.Item(ii), DataRowView)("mo_anno").ToString = nAnno.ToString And _
                        CType(dcHlmo.Item(ii), DataRowView)("mo_serie").ToString = strSerie And _
                        CType(dcHlmo.Item(ii), DataRowView)("mo_numord").ToString = nNumord.ToString Then
                        dcHlmo.Position = ii
                        Exit For
                    End If
                Next
            End If


        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

#End Region

#Region " Comandi Griglia"

    ''' <summary>
    ''' Leaving an edited row first calls Salva; when it returns False, e.Allow = False keeps the
    ''' grid on that row with its edits still pending.
    ''' </summary>
    Public Overridable Sub grvHlmo_SOLNONEXBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvHlmo.NTSBeforeRowUpdate
        Try
            '--> Se la riga è stata cambiata, chiedo se salvarla
            If Not Salva() Then e.Allow = False
        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

End Class
