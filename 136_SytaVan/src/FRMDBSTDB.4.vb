' Sets up the controls of a bill-of-materials standard-cost screen and produces its output either
' as a printed report or as a grid shown in a separate modal form. InitControls gives each input
' control its label, value range, check-box values and list lookup. Stampa and StampaSuGriglia
' both continue only if Elabora and CheckEsistenzaDati return True. Then Stampa passes the entered
' values to the report engine, and StampaSuGriglia passes them to FRMDBGRDB. Both output paths and
' the initialization share oCleStdb, which holds the price-list number nListcstd, the instance id
' nIITTstdb that filters the report, and the decimal settings.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLDP
Imports System.Math

Partial Public Class FRMDBSTDB
    Inherits FRM__CHIL

    '/ Dichiarazione Variabili Windows Form Designer

#Region "Dichiarazione Controlli video"

    '----- Tabelle e campi ----------------------------------------

    '---- Combo box -----------------------------------------------

    '---- Check Box -----------------------------------------------

    '---- Radio Boxes --------------------------------------------

    '---- Label ---------------------------------------------------

    '---- Toolbar section -----------------------------------------
#End Region

    'Inizializzazione _____________________________________________
    Public Overridable Sub InitControls()
        ' The False call here and the True call at the end bracket all the control setup. The
        ' closing call sits outside the Try, so it still runs after an exception has been caught
        ' and logged.
        Me.InitControlsBeginEndInit(Me, False)
        Try
            LoadImage()

            tlbMain.NTSSetToolTip()

            ' If the price list cannot be read, nListcstd falls back to 1. The next check also
            ' turns 0 into 1, so after both steps nListcstd is never 0. This matches
            ' edListinoCostoStandard, whose minimum is One.
            If oCleStdb.LeggiListinoCostiStandard(dsStdb, oCleStdb.nListcstd) = False Then
                oCleStdb.nListcstd = 1
            End If

            If oCleStdb.nListcstd = 0 Then
                oCleStdb.nListcstd = 1
            End If

            ' The from-article and to-article codes use the same lookup table number, so both
            ' controls offer the same list.
            edDaCodart.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128771127070625000, "Da codice articolo"), 1, True)
            edAcodart.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128771127550937500, "A codice articolo"), 1, True)
            edFase.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128771128429687500, "Fase"), 2)

            ' Pointing ArtiPerFase at edDaCodart ties the phase control to the from-article
            ' control, so the phase depends on what is typed there.
            edFase.ArtiPerFase = edDaCodart

            ' Every check box in this setup stores "S" when checked and "N" when cleared, so code
            ' reading the stored value must test for those two letters.
            ckEscludiArticoliFittizzi.NTSSetParam(oMenu, oApp.Tr(Me, 128771130094687500, "Escludi articoli fittizzi"), "S", "N")
            ckEscludiArticoliBuy.NTSSetParam(oMenu, oApp.Tr(Me, 129519125611046468, "Escludi articoli buy"), "S", "N")

            ' The validity date is bounded by the two NTSCDate limits passed here; values outside
            ' them are outside the control's range.
            edDataValidita.NTSSetParam(oMenu, oApp.Tr(Me, 128771149117187500, "Data validità"), True, "D", NTSCDate("01/01/1900"), NTSCDate("31/12/2099"))

            cbUnmisColli.NTSSetParam(oApp.Tr(Me, 128771144177968750, "Colli UMP"))

            ' Quantity runs from zero to 999999999 and packages from zero to 99999999999, both in
            ' the application's quantity format. The three measures get only the format, with no
            ' explicit range.
            edQuant.NTSSetParam(oMenu, oApp.Tr(Me, 128771149222656250, "Quantità"), oApp.FormatQta, 13, Decimal.Zero, Decimal.Parse("999999999"))
            edColli.NTSSetParam(oMenu, oApp.Tr(Me, 128771132788750000, "Colli"), oApp.FormatQta, 15, Decimal.Zero, Decimal.Parse("99999999999"))
            edMisura1.NTSSetParam(oMenu, oApp.Tr(Me, 128771133488281250, "Misura 1"), oApp.FormatQta)
            edMisura2.NTSSetParam(oMenu, oApp.Tr(Me, 128771133515156250, "Misura 2"), oApp.FormatQta)
            edMisura3.NTSSetParam(oMenu, oApp.Tr(Me, 128771133545156250, "Misura 3"), oApp.FormatQta)

            edCodCliente.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128771135232343750, "Codice cliente"), 4)
            edCodiceMagazzino.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128771135209375000, "Codice magazzino"), 200)

            ' The delivery date is filled with today's short date before its parameters are set,
            ' so a first print or grid run has a date even if the user never touches the field.
            edDataConsegna.Text = Now.ToShortDateString
            edDataConsegna.NTSSetParam(oMenu, oApp.Tr(Me, 128671555072297611, "Data validità"), True, "D", NTSCDate("01/01/1900"), NTSCDate("31/12/2099"))

            ' The lot number is a whole number from zero to 999999999, using the "0" format with
            ' no decimals.
            edLotto.NTSSetParam(oMenu, oApp.Tr(Me, 128595426233906250, "Lotto"), "0", 9, Decimal.Zero, Decimal.Parse("999999999"))
            edCommessa.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128535054429877814, "Commessa"), 10)
            ckUsaLottoStandard.NTSSetParam(oMenu, oApp.Tr(Me, 128771142321875000, "Usa quantità lotto"), "S", "N")

            ckConsMatFornitiDaTerzista.NTSSetParam(oMenu, oApp.Tr(Me, 128771143500468750, "Considera materiali forniti da terzista"), "S", "N")
            ckIgnoraInterruzioneAlbero.NTSSetParam(oMenu, oApp.Tr(Me, 128771146923750000, "Ignora interruzione albero"), "S", "N")
            ckEsplosioneFinoFasciaLivello.NTSSetParam(oMenu, oApp.Tr(Me, 128771146946875000, "Esplosione fino a fascia di livello"), "S", "N")
            ckUsaNumeroLiveloDinamico.NTSSetParam(oMenu, oApp.Tr(Me, 128771146969843750, "Usa numero livello dinamico"), "S", "N")

            ' The level band accepts zero to 9999. It sits next to the explode-to-level-band check
            ' box that it goes with.
            edEsplosioneFinoFasciaLivello.NTSSetParam(oMenu, oApp.Tr(Me, 128771147487031250, "Fascia di livello"), "0", 9, Decimal.Zero, Decimal.Parse("9999"))
            ' Only this field and edCodListPF have a minimum of One. The material, internal work,
            ' external work, indirect and fixed-cost price-list fields all accept zero.
            edListinoCostoStandard.NTSSetParam(oMenu, oApp.Tr(Me, 128771148265781250, "Listino costo standard"), "0", 4, Decimal.One, Decimal.Parse("9999"))
            edListinoCostoStandard.NTSSetParamZoom("ZOOMTABLIST")

            ckUsaListiniFornPerLavo.NTSSetParam(oMenu, oApp.Tr(Me, 128771146999375000, "Usa listini fornitori per lavorazioni"), "S", "N")
            ckUsaListiniFornPerMat.NTSSetParam(oMenu, oApp.Tr(Me, 128771147024531250, "Usa listini fornitori per materiali"), "S", "N")

            ckAggListPF.NTSSetParam(oMenu, oApp.Tr(Me, 128771166431093750, "Aggiorna costo PF/SL"), "S", "N")
            ckAggListMat.NTSSetParam(oMenu, oApp.Tr(Me, 128771166380468750, "Aggiorna costo materiali"), "S", "N")
            ckAggListLavInt.NTSSetParam(oMenu, oApp.Tr(Me, 128771166408281250, "Aggiorna costo lavorazioni interne"), "S", "N")
            ckAggListLavEst.NTSSetParam(oMenu, oApp.Tr(Me, 128771166313437500, "Aggiorna costo lavorazioni esterne"), "S", "N")
            edCodListPF.NTSSetParam(oMenu, oApp.Tr(Me, 128771166289062500, "Aggiorna costo PF/SL su listino"), "0", 4, Decimal.One, Decimal.Parse("9999"))
            edCodListPF.NTSSetParamZoom("ZOOMTABLIST")
            edCodListMat.NTSSetParam(oMenu, oApp.Tr(Me, 128771166262968750, "Aggiorna costo materiali su listino"), "0", 4, Decimal.Zero, Decimal.Parse("9999"))
            edCodListMat.NTSSetParamZoom("ZOOMTABLIST")
            edCodListLavInt.NTSSetParam(oMenu, oApp.Tr(Me, 128771166236875000, "Aggiorna costo lavorazioni interne su listino"), "0", 4, Decimal.Zero, Decimal.Parse("9999"))
            edCodListLavInt.NTSSetParamZoom("ZOOMTABLIST")
            edCodListLavEst.NTSSetParam(oMenu, oApp.Tr(Me, 128771166213125000, "Aggiorna costo lavorazioni esterne su listino"), "0", 4, Decimal.Zero, Decimal.Parse("9999"))
            edCodListLavEst.NTSSetParamZoom("ZOOMTABLIST")

            edDaquant.NTSSetParam(oMenu, oApp.Tr(Me, 128771165993125000, "Da quantità"), oApp.FormatQta)
            edAquant.NTSSetParam(oMenu, oApp.Tr(Me, 128771166018437500, "a quantità"), oApp.FormatQta)

            edCodLavoMat.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128771166617031250, "Codice lavorazione costi materiali"), 190)
            edCodLavoLavInt.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128771166757500000, "Codice lavorazione costi lavorazioni interne"), 190)
            edCodLavoLavEst.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128771166740156250, "Codice lavorazione costi lavorazioni esterne"), 190)

            ckConsListIndInd.NTSSetParam(oMenu, oApp.Tr(Me, 128771166791718750, "Considera costi indiretti industriali"), "S", "N")

            edCodListIndInd.NTSSetParam(oMenu, oApp.Tr(Me, 128771166814218750, "Considera costi indiretti industriali su listino"), "0", 4, Decimal.Zero, Decimal.Parse("9999"))
            edCodListIndInd.NTSSetParamZoom("ZOOMTABLIST")
            ckConsListFissi.NTSSetParam(oMenu, oApp.Tr(Me, 128771166842968750, "Considera costi fissi"), "S", "N")

            edCodListFissi.NTSSetParam(oMenu, oApp.Tr(Me, 128771166871406250, "Considera costi fissi su listino"), "0", 4, Decimal.Zero, Decimal.Parse("9999"))
            edCodListFissi.NTSSetParamZoom("ZOOMTABLIST")

            edCodLavoIndInd.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128771166691406250, "Codice lavorazione costi indiretti industriali"), 190)
            edCodLavoFissi.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128771166713750000, "Codice lavorazione costi fissi"), 190)

            ' Scripts run only after every control is configured, so a script sees the final
            ' labels and ranges and can change them.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception

            ' The error is logged and shown through GestError. Setup stops at the failing control,
            ' but the form still reaches the closing InitControlsBeginEndInit.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

        Me.InitControlsBeginEndInit(Me, True)

    End Sub

    ''' <summary>
    ''' nDestin is passed unchanged to ReportPEInit as the output destination.
    ''' </summary>
    Public Overridable Sub Stampa(ByVal nDestin As Integer)
        Dim nRet As Integer = 0

        Dim sSelection As String

        Try
            ' Processing runs first, then a data check. If either returns False, nothing is sent
            ' to the report engine.
            If Elabora() = False Then Return

            If CheckEsistenzaDati() = False Then Return

            Dim sRptName As String
            Dim sCtrlName As String

            ' The option buttons pick the report layout: materials plus work gives BSDBSTDB.RPT on
            ' Reports1, materials only gives BSDBSTD1.RPT on Reports2, and any other choice gives
            ' BSDBSTD2.RPT on Reports3.
            If opConsideraMaterialiLavo.Checked Then
                sRptName = "BSDBSTDB.RPT"
                sCtrlName = "Reports1"

            ElseIf opConsideraSoloMateriali.Checked Then
                sRptName = "BSDBSTD1.RPT"
                sCtrlName = "Reports2"

            Else
                sRptName = "BSDBSTD2.RPT"
                sCtrlName = "Reports3"
            End If

            Dim oSource As Object = oMenu.ReportPEInit(oApp.Ditta, Me, "BSDBSTDB", sCtrlName, " ", 0, nDestin, sRptName, False, "STAMPA / VISUALIZZAZIONE DISTINTA BASE", False)

            ' A Nothing source means the report could not be initialised, so nothing prints.
            If oSource Is Nothing Then Exit Sub

            ' The selection limits TTSTDB to the current company and to this run's instance id.
            ' For example, company 'ABC' and nIITTstdb 42 give "{TTSTDB.codditt} = 'ABC' And
            ' {TTSTDB.instid} = 42".
            sSelection = "{TTSTDB.codditt} = '" & DittaCorrente & "' And {TTSTDB.instid} = " & oCleStdb.nIITTstdb

            ' oSource is used as a two-dimensional array whose second dimension lists the report
            ' jobs. Row 0 of each column holds the job number and row 2 holds the selection text,
            ' which CrpeResolveFormula combines with sSelection.
            For i As Integer = LBound(CType(oSource, Array), 2) To UBound(CType(oSource, Array), 2)
                nRet = oMenu.PESetSelectionFormula(NTSCInt(CType(oSource, Array).GetValue(0, i)), CrpeResolveFormula(Me, CStr(CType(oSource, Array).GetValue(2, i)), sSelection))

                ' The oCleStdb setting is turned into a quoted 'S' or 'N' literal for the report
                ' formula.
                If oCleStdb.bVis2DecTotRiga Then
                    nRet = oMenu.PESetFormula(NTSCInt(CType(oSource, Array).GetValue(0, i)), "VIS2DECTOTRIGA", "'S'")
                Else
                    nRet = oMenu.PESetFormula(NTSCInt(CType(oSource, Array).GetValue(0, i)), "VIS2DECTOTRIGA", "'N'")

                End If


                ' Header values are converted by kind: label descriptions go through ConvStrRpt,
                ' numbers through CDblSQL, and codes and dates through CStrSQL.
                nRet = oMenu.PESetFormula(NTSCInt(CType(oSource, Array).GetValue(0, i)), "DESPADRE", ConvStrRpt(lbDaDesart.Text))
                nRet = oMenu.PESetFormula(NTSCInt(CType(oSource, Array).GetValue(0, i)), "QTAPADRE", CDblSQL(edQuant.Text))
                nRet = oMenu.PESetFormula(NTSCInt(CType(oSource, Array).GetValue(0, i)), "UMPPADRE", ConvStrRpt(lbDesUnmisQuant.Text))
                nRet = oMenu.PESetFormula(NTSCInt(CType(oSource, Array).GetValue(0, i)), "UNMISPADRE", ConvStrRpt(cbUnmisColli.Text))
                nRet = oMenu.PESetFormula(NTSCInt(CType(oSource, Array).GetValue(0, i)), "COLLIPADRE", CDblSQL(edColli.Text))
                nRet = oMenu.PESetFormula(NTSCInt(CType(oSource, Array).GetValue(0, i)), "MISURA1", CDblSQL(edMisura1.Text))
                nRet = oMenu.PESetFormula(NTSCInt(CType(oSource, Array).GetValue(0, i)), "MISURA2", CDblSQL(edMisura2.Text))
                nRet = oMenu.PESetFormula(NTSCInt(CType(oSource, Array).GetValue(0, i)), "MISURA3", CDblSQL(edMisura3.Text))
                nRet = oMenu.PESetFormula(NTSCInt(CType(oSource, Array).GetValue(0, i)), "DATVAL", CStrSQL(edDataValidita.Text))
                nRet = oMenu.PESetFormula(NTSCInt(CType(oSource, Array).GetValue(0, i)), "DATCONSP", CStrSQL(edDataConsegna.Text))
                nRet = oMenu.PESetFormula(NTSCInt(CType(oSource, Array).GetValue(0, i)), "COMMECAP", CStrSQL(edCommessa.Text))
                nRet = oMenu.PESetFormula(NTSCInt(CType(oSource, Array).GetValue(0, i)), "CODCLIEP", CStrSQL(edCodCliente.Text))
                nRet = oMenu.PESetFormula(NTSCInt(CType(oSource, Array).GetValue(0, i)), "DESCLIEP", ConvStrRpt(lbDesCliente.Text))
                nRet = oMenu.PESetFormula(NTSCInt(CType(oSource, Array).GetValue(0, i)), "LOTTOP", CStrSQL(edLotto.Text))
                nRet = oMenu.PESetFormula(NTSCInt(CType(oSource, Array).GetValue(0, i)), "MAGAZP", CStrSQL(edCodiceMagazzino.Text))
                nRet = oMenu.PESetFormula(NTSCInt(CType(oSource, Array).GetValue(0, i)), "DESMAGAP", ConvStrRpt(lbDesMagazzino.Text))
                nRet = oMenu.PESetFormula(NTSCInt(CType(oSource, Array).GetValue(0, i)), "DECSUQTA", NTSCStr(oCleStdb.nDecSuQta))
                ' The supplier price-list check boxes are sent as "-1" or "0" rather than "S" and
                ' "N".
                nRet = oMenu.PESetFormula(NTSCInt(CType(oSource, Array).GetValue(0, i)), "LISTFORLAV", NTSCStr(IIf(ckUsaListiniFornPerLavo.Checked, "-1", "0")))
                nRet = oMenu.PESetFormula(NTSCInt(CType(oSource, Array).GetValue(0, i)), "LISTFORMAT", NTSCStr(IIf(ckUsaListiniFornPerMat.Checked, "-1", "0")))

                ' Each job runs only after all its formulas are set. nRet is overwritten by every
                ' call and is never tested.
                nRet = oMenu.ReportPEVai(NTSCInt(CType(oSource, Array).GetValue(0, i)))

            Next

            Exit Sub
        Catch exc As Exception
            GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub StampaSuGriglia()
        Dim oForm As FRMDBGRDB = Nothing

        Try
            ' The single-article check comes before Elabora, so a range of articles is refused
            ' with a message and no processing is done.
            If Me.SingoloArticolo() = False Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128771166871416250, "Il report su griglia è consentito solo per un articolo alla volta!"))
                Exit Sub
            End If

            If Me.Elabora = False Then Exit Sub

            If CheckEsistenzaDati() = False Then Exit Sub

            ' The grid form is modal and receives its own new CLE__CLDP and the current company.
            oForm = CType(NTSNewFormModal("FRMDBGRDB"), FRMDBGRDB)
            oForm.Init(oMenu, New CLE__CLDP, DittaCorrente, Nothing)

            ' The grid form gets the same oCleStdb used by the processing, plus the store,
            ' quantity, job order, customer, lot and delivery date converted from the control
            ' texts.
            oForm.InitEntity(oCleStdb, NTSCInt(edCodiceMagazzino.Text), NTSCDec(edQuant.Text), NTSCInt(edCommessa.Text), _
                             NTSCInt(edCodCliente.Text), NTSCInt(edLotto.Text), NTSCDate(edDataConsegna.Text))

            oForm.ShowDialog()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

            ' The Finally block disposes the grid form both after ShowDialog returns and after an
            ' exception. The Nothing check covers a failure before the form was created.
            If oForm Is Nothing = False Then oForm.Dispose()
            oForm = Nothing

        End Try

    End Sub

End Class
