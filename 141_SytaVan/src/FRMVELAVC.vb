' Shows and edits the rows of a document's LAVCENT table in a grid, with the data held by a
' CLEVEBOLL entity and bound through dcLavc. A caller runs InitEntity first, which stores the
' menu, the application and the parent form and builds the designer controls. It then runs
' InitEntityEx, which attaches the entity, subscribes to its remote events, hands it the dataset
' and binds dcLavc to LAVCENT. On Load, InitControls sets up every grid column, the grid is bound,
' and enable and visibility rules are applied from the entity's flags. Toolbar buttons send new,
' delete, restore and save through the grid and the entity, and closing the form saves first.
Imports SytaVan.CLN__STD

Partial Public Class FRMVELAVC
    Inherits FRM__CHIL
    Public Function InitEntity(ByRef Menu As CLE__MENU, _
                                 ByRef frmVEBOLL As FRMVEBOLL, _
                                 ByRef ds As DataSet) As Boolean


        ' oMenu must be assigned before oApp, because oApp is read from it; both are used later by
        ' InitControls and by every Tr call.
        oMenu = Menu
        oApp = oMenu.App

        ' The ds argument is not used here; the dataset reaches the entity later, in InitEntityEx.
        frmParent = frmVEBOLL

        ' This company code is provisional: InitEntityEx overwrites it with the entity's own
        ' strDittaCorrente.
        DittaCorrente = oApp.Ditta
        GctlTipoDoc = "T"
        ' Designer controls exist only after InitializeComponent. MinimumSize then takes the
        ' designed size, so the form cannot shrink below its layout.
        Call InitializeComponent()

        MinimumSize = Size

        ' There is no failure path, so the result is always True.
        Return True
    End Function
    ''' <summary>
    ''' This must run after InitEntity and before the form loads, since Load reads oCleBoll flags
    ''' and binds the grid to dcLavc.
    ''' </summary>
    Public Overridable Sub InitEntityEx(ByRef cleBoll As CLEVEBOLL, ByRef ds As DataSet)

        oCleBoll = cleBoll
        AddHandler CType(oCleBoll, CLE__BASN).RemoteEvent, AddressOf GestisciEventiEntity

        DittaCorrente = CType(oCleBoll, CLE__BASN).strDittaCorrente

        ' Accepting changes on the incoming dataset clears any pending row states. Only edits made
        ' in this form then count as changes.
        ds.AcceptChanges()
        oCleBoll.dsLavc = ds

        ' LavcentSetDataTable receives the company code and the LAVCENT table before binding. The
        ' second AcceptChanges makes whatever that call altered part of the starting state.
        oCleBoll.LavcentSetDataTable(DittaCorrente, oCleBoll.dsLavc.Tables("LAVCENT"))
        dcLavc.DataSource = oCleBoll.dsLavc.Tables("LAVCENT")
        oCleBoll.dsLavc.AcceptChanges()

    End Sub
    Public Overridable Sub InitControls()

        ' The calls with False and True bracket all column setup. The closing call sits outside
        ' the Try, so it runs even when setup fails and the error has been reported.
        InitControlsBeginEndInit(Me, False)

        Dim i As Integer = 0
        ' dt is a two-row code/description list ("U", "M"). Its only use is as the source of the
        ' xx_predomcent combo, which shows "val" and stores "cod".
        Dim dt As New DataTable

        Try
            dt.Columns.Add("cod", GetType(String))
            dt.Columns.Add("val", GetType(String))

            dt.Rows.Add(New Object() {"U", "Uomo"})
            dt.Rows.Add(New Object() {"M", "Macchina"})

            dt.AcceptChanges()

            Try
                ' Icon loading has its own empty Catch. A missing image directory or file leaves
                ' the buttons without glyphs but does not stop the column setup below.
                tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.png"
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.png"
                tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.png"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.png"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.png"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.png"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.png"
            Catch ex As Exception
            End Try


            tlbMain.NTSSetToolTip()

            ' Each column gets a caption from oApp.Tr, keyed by a numeric id with default text.
            ' Numeric columns also take a format, digits, decimals and range; for example,
            ' lce_rigaa accepts whole numbers from 0 to 999999999 shown with format "0".
            grvRighe.NTSSetParam(oMenu, oApp.Tr(Me, 128589605282500000, "Lavorazioni collegate"))
            lce_rigaa.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128691557130312500, "Riga"), "0", 9, 0, 999999999)
            lce_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128691557130468750, "Articolo"), CLN__STD.CodartMaxLen, False)
            xx_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128691557130625000, "Descr. art."), 0, True)
            lce_codlavo.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128691557130781250, "Lavoraz."), 190)
            xx_codlavo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128691557130937500, "Descr. lav."), 0, True)
            lce_oranno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128691557131093750, "Ord. Anno"), "0", 4, 0, 9999)
            lce_orserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128691557131250000, "Ord. Serie"), CLN__STD.SerieMaxLen, True)
            lce_ornum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128691557131406250, "Ord. Num."), "0", 9, 0, 999999999)
            lce_orriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128691557131562500, "Ord. Riga"), "0", 9, 0, 999999999)
            lce_orfase.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128691557131718750, "Ord. Fase"), "0", 4, 0, 9999)
            lce_qtaes.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128691557131875000, "Qta eseg."), oApp.FormatQta, 15)
            lce_qtascart.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128691557132031250, "Qta scart."), oApp.FormatQta, 15)
            lce_flevas.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128691557132187500, "A saldo"), "S", "C")
            xx_tempatteu.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132338521313927666, "Tempo uomo att."), "#,##0.0000", 7, 0, 9999999)
            xx_tempatte.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128691557132343750, "Tempo att."), "#,##0.0000", 7, 0, 9999999)
            lce_operatte.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132338522533988682, "N.Ope. att."), "0", 9, 0, 999999999)
            xx_tempeseu.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132338521469878339, "Tempo uomo esec."), "#,##0.0000", 7, 0, 9999999)
            xx_tempese.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128691557132500000, "Tempo esec."), "#,##0.0000", 7, 0, 9999999)
            lce_operese.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132338522842732936, "N.Ope. esec."), "0", 9, 0, 999999999)
            lce_codcent.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128691557132656250, "Centro"), 98)
            xx_codcent.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128691557132812500, "Descr. centro"), 0, True)
            ' Both date columns are bounded from 01/01/1900 to 31/12/2099, each bound passing
            ' through IntSetDate and then NTSCDate.
            lce_start.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128691557132968750, "Inizio"), True, "X", NTSCDate(IntSetDate("01/01/1900")), NTSCDate(IntSetDate("31/12/2099")))
            lce_stop.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128691557133437500, "Fine"), True, "X", NTSCDate(IntSetDate("01/01/1900")), NTSCDate(IntSetDate("31/12/2099")))
            lce_cmacora.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128691557133593750, "Costo orario macchina"), oApp.FormatImporti, 15)
            lce_pagaora.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128691557133750000, "Costo orario manod."), oApp.FormatImporti, 15)
            lce_cmacoratt.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128691557133906250, "Costo or. macchina attr."), oApp.FormatImporti, 15)
            lce_pagaoratt.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128691557134062500, "Costo or. manod. attr."), oApp.FormatImporti, 15)
            lce_valore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128691557134218750, "Costo tot. macchina"), oApp.FormatImporti, 15)
            lce_valmo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128691557134375000, "Costo tot. manod."), oApp.FormatImporti, 15)
            lce_commeca.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128691557134531250, "Commessa"), 10)
            xx_commeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128691557134687500, "Descr. commessa"), 0, True)
            lce_subcommeca.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 128691557134843750, "Subcomm."), 11, True)
            lce_controp.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128691557135000000, "Contropartita"), 127)
            xx_controp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128691557135156250, "Descr. controp."), 0, True)
            lce_contocontr.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128691557135312500, "Conto controp."), 3)
            lce_codcena.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128691557135468750, "Centro"), 97)
            xx_codcena.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128691557135625000, "Descr. centro"), 0, True)
            lce_codcfam.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 128691557135781250, "Linea/fam."), 99, False)
            xx_codcfam.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128691557135937500, "Descr. linea/fam."), 0, True)
            lce_ganno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128691557136093750, "Anno avanz. lavor."), "0", 4, 0, 9999)
            lce_gserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128691557136250000, "Sere avanz. lavor."), CLN__STD.SerieMaxLen, False)
            lce_gnumdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128691557136406250, "Num. avanz. lavor."), "0", 9, 0, 999999999)
            lce_grigaa.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128691557136562500, "Riga avanz. lavor."), "0", 9, 0, 999999999)
            lce_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128691557136718750, "Note"), 0, True)
            lce_valorev.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128691557136875000, "Costo tot. in valuta"), oApp.FormatImpVal, 15)
            lce_codcope.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128691557137031250, "Operatore"), 125)
            xx_codcope.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128691557137187500, "Descr. operatore"), 0, True)
            xx_tempatteum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132338520991249988, "Tempo u. att. in minuti"), "0.00", 9, 0, 999999999)
            xx_tempattem.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128786510026108000, "Tempo att. in minuti"), "0.00", 9, 0, 999999999)
            xx_tempeseum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132338521112896849, "Tempo u. esec. in minuti"), "0.00", 9, 0, 999999999)
            xx_tempesem.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128786510042020000, "Tempo esec. in minuti"), "0.00", 9, 0, 999999999)
            lce_ciclo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130930254115818135, "Ciclo"), 50, True)
            lce_cicloriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130930254115974388, "Riga ciclo"), "#,##0.00", 15)
            xx_predomcent.NTSSetParamCMB(oMenu, oApp.Tr(Me, 132337424786905500, "Predomin.Centro"), dt, "val", "cod")
            xx_magterz.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129048475741058037, "Mag.Centro"), 200)
            lce_flrip.NTSSetParamCHK(oMenu, oApp.Tr(Me, 132757387872232790, "Costo ripartito"), "S", "C")
            lce_codmacc.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 133056571251461295, "Cod. Macchina"), 422, False)
            xx_codmacc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 133056571276270919, "Descr. Macchina"), 255, True)

            ' Work code and centre are always required. The attended and executed time columns
            ' become required only when the entity is not bTerzista.
            lce_codlavo.NTSSetRichiesto()
            lce_codcent.NTSSetRichiesto()
            If Not oCleBoll.bTerzista Then
                xx_tempatte.NTSSetRichiesto()
                xx_tempese.NTSSetRichiesto()
            End If

            ' The script hook runs after the standard setup and inside the same Try, so its errors
            ' go to GestErr as well.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub

    Public Overridable Sub FRMVELAVC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Order matters here. Columns are configured before grRighe is bound to dcLavc, then
            ' rules are applied. Finally the focused-row handler is called once with Nothing to
            ' sync the state for the initial row.
            InitControls()
            grRighe.DataSource = dcLavc
            GctlSetRoules()
            grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)

            ' Both branches make the totals lce_valore and lce_valmo read-only. For bTerzista the
            ' four hourly-cost columns stay visible but disabled; otherwise GctlSetVisEnab is
            ' called on them with False.
            If oCleBoll.bTerzista Then

                lce_valore.Enabled = False
                lce_valmo.Enabled = False

                lce_cmacora.Enabled = False
                lce_cmacoratt.Enabled = False
                lce_pagaora.Enabled = False
                lce_pagaoratt.Enabled = False

            Else

                lce_valore.Enabled = False
                lce_valmo.Enabled = False

                GctlSetVisEnab(lce_cmacora, False)
                GctlSetVisEnab(lce_cmacoratt, False)
                GctlSetVisEnab(lce_pagaora, False)
                GctlSetVisEnab(lce_pagaoratt, False)

            End If
            ' The grid is locked only when all three hold: the document is not new,
            ' bCarProdInAvlavp is set and bSbloccaQtaTempiCarProd is not. For example, an existing
            ' document with bCarProdInAvlavp True and the unlock flag False gets a disabled grid;
            ' every other combination enables it.
            If Not oCleBoll.bNew And oCleBoll.bCarProdInAvlavp And Not oCleBoll.bSbloccaQtaTempiCarProd Then
                grvRighe.Enabled = False
            Else
                grvRighe.Enabled = True
            End If

            Call CheckGestioneTempiUM()

            ' GestitoMes is evaluated only when bModMES is set. The detail button is disabled when
            ' the outer test holds and the inner one does too. It is left untouched when MES
            ' manages the header article, or when the document is existing with both
            ' bCarProdInAvlavpALIAS and bCarProdDaMES set.
            If Not oCleBoll.bModMES OrElse (oCleBoll.bModMES And Not oCleBoll.GestitoMes(NTSCStr(oCleBoll.dtrHT("ec_codart")))) Then
                If oCleBoll.bNew OrElse Not oCleBoll.bCarProdInAvlavpALIAS OrElse (oCleBoll.bCarProdInAvlavpALIAS AndAlso Not oCleBoll.bCarProdDaMES) Then
                    tlbDettaglioLav.Enabled = False
                End If
            End If

            ' With either MES mode active and rows produced from MES, inserting is blocked and the
            ' work, machine, row, centre and time columns are disabled. Other columns stay
            ' editable.
            If oCleBoll.bModMES OrElse oCleBoll.bModMES_WMS Then
                If oCleBoll.bCarProdDaMES Then
                    grvRighe.NTSAllowInsert = False
                    lce_codlavo.Enabled = False
                    xx_tempese.Enabled = False
                    xx_tempeseu.Enabled = False
                    xx_tempatte.Enabled = False
                    xx_tempatteu.Enabled = False
                    lce_codmacc.Enabled = False
                    lce_rigaa.Enabled = False
                    lce_codcent.Enabled = False
                End If
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' The close depends on Salva's result: False sets e.Cancel and the form stays open. If Salva
    ''' throws, the error is reported, e.Cancel stays unset, and the close goes ahead.
    ''' </summary>
    Public Overridable Sub FRMVELAVC_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            If Not Salva() Then
                e.Cancel = True
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' After closing, the binding source and the entity's dsLavc are disposed and any error is
    ''' ignored, so the entity must not use dsLavc afterwards.
    ''' </summary>
    Public Overridable Sub FRMVELAVC_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            dcLavc.Dispose()
            oCleBoll.dsLavc.Dispose()

        Catch
        End Try

    End Sub

    ''' <summary>
    ''' A new row is started through the grid's NTSNuovo with an empty argument.
    ''' </summary>
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            Call grvRighe.NTSNuovo("")
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try

            Call Salva()

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Dim dr As DataRow = Nothing
        Try


            ' Deleting requires the grid to have focus; otherwise a message is shown and nothing
            ' changes.
            If Not grvRighe.Focused Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129055188198477481, "Posizionarsi prima nella griglia e selezionare la riga da cancellare"))
                Exit Sub
            End If

            Cursor = Cursors.WaitCursor

            ' The steps run in order and stop at the first False. First comes the entity's
            ' pre-delete test on the current position. Next the grid deletes the row and returns
            ' it in dr. Then LavcentRecordSalva, called with True and dr, stores the deletion.
            ' Only after all three succeed is the focused-row state refreshed.
            If Not oCleBoll.LavcentTestPreCancella(dcLavc.Position) Then
                Exit Sub
            End If

            If Not grvRighe.NTSDeleteRigaCorrente(dcLavc, True, dr) Then
                Exit Sub
            End If

            If Not oCleBoll.LavcentRecordSalva(dcLavc.Position, True, dr) Then
                Exit Sub
            End If
            grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            ' The cursor is reset here, so it also returns to normal after any early Exit Sub
            ' above.
            Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            ' Restoring takes three steps: a grid pre-check, then the entity restores the row at
            ' the current position under the current dcLavc filter, then the grid's follow-up
            ' step. The entity call's result is not checked.
            If Not grvRighe.NTSRipristinaRigaCorrenteBefore(dcLavc, True) Then
                Exit Sub
            End If

            oCleBoll.LavcentRipristina(dcLavc.Position, dcLavc.Filter)

            grvRighe.NTSRipristinaRigaCorrenteAfter()

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim loliste As New CLE__CLDP
        Try

            ' A sub-job zoom needs the job code from the focused row: a value of 0 shows a message
            ' and stops. Otherwise the current editing text goes in through NTSZOOM.strIn and the
            ' job number through loliste.lCommessa.
            If grvRighe.FocusedColumn.Equals(lce_subcommeca) Then
                If CLN__STD.NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, lce_commeca)) = 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 129055188292234081, "Indicare prima il codice commessa"))
                    Exit Sub
                End If
                NTSZOOM.strIn = CLN__STD.NTSCStr( _
                    grvRighe.EditingValue _
                    )
                loliste.lCommessa = CLN__STD.NTSCInt(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, lce_commeca))
                NTSZOOM.ZoomStrIn("ZOOMSUBCOMM", DittaCorrente, loliste)
                ' The zoom result is written back only when it differs from the value being
                ' edited, so an unchanged choice does not modify the row.
                If NTSZOOM.strIn <> CLN__STD.NTSCStr( _
                    grvRighe.EditingValue _
                    ) Then
                    Call grvRighe.SetFocusedValue(NTSZOOM.strIn)
                End If
            Else
                ' All other columns use the standard zoom.
                Call NTSCallStandardZoom()
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            ' Close raises FormClosing, so exiting also saves, and a failed save keeps the form
            ' open.
            Me.Close()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

End Class
