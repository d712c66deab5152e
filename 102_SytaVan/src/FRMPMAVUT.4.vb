' Prepares the progress-entry form before use: it sets the toolbar icons and tooltips, then
' configures every grid column and description editor through the NTSSetParam family. Each column
' call gets a translated caption from oApp.Tr, and most also get a display mask, a width and
' sometimes a numeric range. A small in-memory table of cost-transfer levels feeds the one combo
' column, pa_livrib. The whole setup sits between InitControlsBeginEndInit(Me, False) and
' InitControlsBeginEndInit(Me, True), and any error is passed to CLN__STD.GestError rather than
' thrown to the caller.
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLU__STR
Imports SytaVan.CLU_STR_COMANDI

Partial Public Class FRMPMAVUT
    Inherits FRM__CHIL

    ''' <summary>
    ''' Overridable, so a derived form can replace or extend the column setup; the closing
    ''' InitControlsBeginEndInit call sits after the outer Try, so it runs even when a configuration
    ''' step throws.
    ''' </summary>
    Overridable Sub InitControls()
        Call Me.InitControlsBeginEndInit(Me, False)

        Dim oTable As New System.Data.DataTable

        Dim strMascheraCambio As String = "#,##0.000000000"

        Try
            ' Icon loading has its own Try so that a failed glyph assignment does not stop the
            ' column setup. An exception in one assignment still skips every assignment after it
            ' in this block.
            Try
                tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
                tlbApri.GlyphPath = oApp.ChildImageDir & "\open.gif"
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
                tlbRecordNuovo.GlyphPath = oApp.ChildImageDir & "\recnew.gif"
                tlbRecordSalva.GlyphPath = oApp.ChildImageDir & "\recagg.gif"
                tlbRecordRipristina.GlyphPath = oApp.ChildImageDir & "\recrestore.gif"
                tlbRecordCancella.GlyphPath = oApp.ChildImageDir & "\recdelete.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbInt.GlyphPath = oApp.ChildImageDir & "\int.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch exc As Exception
                'niente Errore
            End Try
            ' Runs after the glyph paths are set and outside the icon Try, so tooltips are applied
            ' even if icon loading failed.
            tlbMain.NTSSetToolTip()

            oTable.Columns.Add("cod", GetType(System.String))
            oTable.Columns.Add("val", GetType(System.String))
            ' Codes run 0 to 6, then 8 and 9, with no row for 7, so a stored value of 7 has no
            ' matching entry in the combo list.
            oTable.Rows.Add("0", "CostoRic. orig.")
            oTable.Rows.Add("1", "Rib. da centri comuni")
            oTable.Rows.Add("2", "Rib. da centri aus.")
            oTable.Rows.Add("3", "Rib. da C.Princ. a Linee")
            oTable.Rows.Add("4", "Rib. da C.Princ. a Linee/art.")
            oTable.Rows.Add("5", "Rib. da C.Princ. a Commesse")
            oTable.Rows.Add("6", "Rib. da C.Princ. a Linee/comm")
            oTable.Rows.Add("8", "Ratei/Risconti/Rim.")
            oTable.Rows.Add("9", "Storno libero")
            ' Marks the added rows as unchanged, so the table enters the combo with no pending row
            ' states.
            oTable.AcceptChanges()

            ' Sets the grid's caption; the column calls below use the same oMenu and per-control
            ' translation keys.
            grvAvut.NTSSetParam(oMenu, oApp.Tr(Me, 129609226173575940, "Avanzamento"))
            pa_progr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226173732399, "Progr."), "#,##0.00", 15)
            pa_datreg.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129609226173888858, "Data reg."), True)
            pa_commeca.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129609226174045317, "Commessa"), 10)
            pa_descomme.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226174201776, "Descr. commessa"), 40, True)
            pa_subcommeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226174358235, "Sotto-commessa"), 2, False)
            pa_codlavo.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129609226174514694, "Lavorazione"), 190)
            pa_unmis.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226174671153, "U.M."), 3, False)
            ' Integer column: mask "0", width 9, and bounds 0 and 999999999, which is the largest
            ' nine-digit value; the same pattern recurs for document numbers, rows, lots and
            ' accounts.
            pa_pmtaskid.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226174827612, "Task-Id"), "0", 9, 0, 999999999)

            pa_destask.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226174984071, "Descr. task"), 80, True)
            pa_pmqtares.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226175140530, "Tempo residuo Task"), "#,##0.00", 15)
            pa_tipore.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226175453448, "Tipo ore"), 1, False)
            ' Mask "00.00" with upper bound NTSCDec(23.59) keeps both time fields in an
            ' hh.mm-style range; for example 8.3 displays as 08.30, and anything above 23.59 is
            ' outside the range.
            xx_dalle.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609760541250000, "Dalle"), "00.00", 5, 0, NTSCDec(23.59))
            xx_alle.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609760541406250, "Alle"), "00.00", 5, 0, NTSCDec(23.59))

            ' The xx_ columns take 0 where the pa_ numeric columns take 15, so they are set up
            ' differently from the pa_ columns.
            xx_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609760541562500, "Quant."), "#,##0.00", 0)
            pa_quantda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226177174497, "Quantità"), "#,##0.00", 15)
            pa_darave.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129609226177330956, "Dare/Avere"), "A", "D")
            xx_tempotask.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609760542031250, "Tempo rimanente Task"), "#,##0.00", 0)
            pa_pmsalcon.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129609226177643874, "Saldo Task"), "S", "C")

            ' Note text takes 0 for its length argument, unlike the fixed widths given to the
            ' other string columns.
            pa_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226177800333, "Note"), 0, True)
            pa_impolistda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226177956792, "Imp. Ricavo"), "#,##0.00", 15)
            pa_controp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226178113251, "Contropartita"), "0", 9, 0, 999999999)
            pa_datdoc.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129609226178269710, "Data doc."), True)
            pa_numdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226178582628, "Num. doc."), "0", 9, 0, 999999999)

            pa_alfdoc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226178739087, "Alfa doc."), CLN__STD.SerieMaxLen, False)
            pa_codart.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129609226178895546, "Cod. Articolo"), 1, True)
            pa_desart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226179052005, "Descr. Articolo"), 40, True)
            pa_importo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226179208464, "Imp"), "#,##0.00", 15)
            pa_impolist.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226179364923, "Imp list"), "#,##0.00", 15)
            pa_impval.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226179521382, "Imp val"), "#,##0.00", 15)
            pa_impvalda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226179677841, "Imp val da"), "#,##0.00", 15)
            pa_codvalu.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226179834300, "Valu"), "0", 4, 0, 9999)
            pa_cambio.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226179990759, "Cambio"), strMascheraCambio, 20, 0, 99999999)
            pa_origine.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226180147218, "Origine"), 1, False)
            pa_numreg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226180303677, "Num reg"), "0", 9, 0, 999999999)
            pa_riga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226180460136, "Riga"), "0", 9, 0, 999999999)
            pa_lotto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226180616595, "Lotto"), "0", 9, 0, 999999999)
            pa_mastro.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226180773054, "Mastro"), "0", 9, 0, 999999999)
            pa_datini.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129609226180929513, "Data iniz. comp."), True)
            pa_datfin.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129609226181085972, "Data fine comp."), True)

            pa_integr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226181242431, "Integr"), 1, False)
            pa_escomp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226181398890, "Escomp"), "0", 4, 0, 9999)
            pa_mmtipork.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226181711808, "Mm tipork"), 1, True)
            pa_mmanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226181868267, "Mm anno"), "0", 4, 0, 9999)
            pa_mmserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226182024726, "Mm serie"), CLN__STD.SerieMaxLen, True)
            pa_mmnumdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226182181185, "Mm numdoc"), "0", 9, 0, 999999999)
            pa_daore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226182337644, "Da ore"), "#,##0.00", 15)
            pa_aore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226182494103, "A ore"), "#,##0.00", 15)
            pa_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226182650562, "pa_quant"), "#,##0.00", 15)
            pa_contocg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226182807021, "Conto C.G."), "0", 9, 0, 999999999)
            pa_descontocg.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226182963480, "Descr. Conto C.G."), 30, True)
            pa_livrib.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129609226183119939, "Liv./Tipo Rib."), oTable, "val", "cod")
            pa_codcenaorig.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226183276398, "Cod. Cen. Orig."), "0", 4, 0, 9999)
            pa_descenaor.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226183432857, "Descr. Centro orig."), 30, True)
            pa_contoorig.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129609226183589316, "Conto Orig."), 6)

            pa_descontoor.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226183745775, "Descr. Conto Orig"), 30, True)
            pa_pmqtarim.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226183902234, "Q.tà rimanente Task"), "#,##0.00", 15)
            pa_pmvalres.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226184058693, "Valore residuo Task"), "#,##0.00", 15)
            pa_importoda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226184215152, "Importo"), "#,##0.00", 15)
            pa_pmvalrim.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226184371611, "Valore rimanente Task"), "#,##0.00", 15)
            pa_pmqtadis.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226184528070, "pa_pmqtadis"), "#,##0.00", 15)
            pa_pmvaldis.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226184684529, "pa_pmvaldis"), "#,##0.00", 15)
            instid.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226184840988, "INSTID"), "0", 9, 0, 999999999)
            pa_descena.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226184997447, "PA_DESCENA"), 30, True)
            pa_descfam.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226185153906, "PA_DESCFAM"), 50, True)
            pa_descontrop.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226185466824, "PA_DESCONTROP"), 50, True)
            pa_desvalu.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226185623283, "PA_DESVALU"), 30, True)
            pa_deslavo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226186092660, "PA_DESLAVO"), 30, True)
            pa_prevgrup.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226186249119, "PA_PREVGRUP"), 1, False)
            pa_gestcost.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226186405578, "PA_GESTCOST"), 1, False)
            pa_codcope.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129609226186562037, "Cod. Operaio"), 125)
            pa_descope.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226186718496, "Descr. Operaio"), 30, True)
            pa_conto.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129609226186874955, "Conto"), 6)
            pa_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226187031414, "Descr. Conto"), 50, True)
            pa_codcena.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129609226187187873, "Centro"), 97)
            pa_codcfam.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129609226187344332, "Linea"), 99, True)
            pa_pmqtadisda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226187500791, "Tempo disimp. Task"), "#,##0.00", 15)
            pa_pmvaldisda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129609226187657250, "Valore disimp. Task"), "#,##0.00", 15)
            codditt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129609226187813709, "codditt"), 12, False)

            ' The description editors all receive 0 as their third argument, and all of them are
            ' disabled below.
            edDeslavo.NTSSetParam(oMenu, oApp.Tr(Me, 129609226191568725, "Lavo"), 0)
            edDescfam.NTSSetParam(oMenu, oApp.Tr(Me, 129609226191881643, "Fam"), 0)
            edDestask.NTSSetParam(oMenu, oApp.Tr(Me, 129609226192194561, "Task"), 0)
            edDescommeca.NTSSetParam(oMenu, oApp.Tr(Me, 129609226192507479, "Commeca"), 0)
            edDescontrop.NTSSetParam(oMenu, oApp.Tr(Me, 129609226192820397, "Controp"), 0)
            edDescena.NTSSetParam(oMenu, oApp.Tr(Me, 129609226193446233, "Cena"), 0)
            edDesconto.NTSSetParam(oMenu, oApp.Tr(Me, 129609226193759151, "Conto"), 0)
            edDesgestione.NTSSetParam(oMenu, oApp.Tr(Me, 129611597875136148, "Gestione"), 0)

            ' Disabling these editors leaves them for display only, so the user cannot type into
            ' the description fields shown beside the grid.
            edDeslavo.Enabled = False
            edDescfam.Enabled = False
            edDestask.Enabled = False
            edDescommeca.Enabled = False
            edDescontrop.Enabled = False
            edDescena.Enabled = False
            edDesconto.Enabled = False
            edDesgestione.Enabled = False
            ' Blocking grid insertion and disabling the new-record button together stop rows from
            ' being added here, whether by typing in the grid or from the toolbar.
            grvAvut.NTSAllowInsert = False
            tlbRecordNuovo.Enabled = False

            ' Runs the "InitControls" script hook last, after all standard settings, so anything
            ' the script changes is not overwritten by the code above.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            ' Any failure in icon, column or editor setup ends here; GestError receives the
            ' exception, the form, oApp.InfoError and the log file, and execution then continues
            ' to the closing init call.
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        Call Me.InitControlsBeginEndInit(Me, True)
    End Sub
End Class
