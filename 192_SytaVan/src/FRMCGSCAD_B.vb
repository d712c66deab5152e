' Prepares the scadenziario form's toolbar and its schedule grid before use. InitControls wraps
' all setup between InitControlsBeginEndInit(Me, False) and InitControlsBeginEndInit(Me, True). In
' between, it loads toolbar images, builds small in-memory code/description tables for the combo
' columns, and gives each grid column a translated caption, type, length, range or lookup table.
' It then marks the required columns, registers the back-colour columns and finally runs the
' "InitControls" script hook. Exceptions from the main setup go to CLN__STD.GestError instead of
' leaving the method.
Partial Public Class FRMCGSCAD
    Inherits FRM__CHIL

#Region "Init Controls"

    ''' <summary>
    ''' Overridable, so a derived form can replace or extend the column setup, though an override
    ''' must keep the BeginEndInit pairing.
    ''' </summary>
    Public Overridable Sub InitControls()

        InitControlsBeginEndInit(Me, False)

        ' Nine-decimal format used only by sc_cambio, so exchange rates show more decimals than
        ' the oApp.FormatImporti amount columns.
        Dim sFormatCambio As String = "#,##0.000000000"

        Try
            ' Glyph failures are swallowed here. An exception on one assignment skips the rest of
            ' this block, but grid setup still runs.
            Try
                ' Each path is oApp.ChildImageDir plus a backslash and a fixed file name, so
                ' ChildImageDir is expected without a trailing separator.
                tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
                tlbApri.GlyphPath = oApp.ChildImageDir & "\open.gif"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                tlbRecNuovo.GlyphPath = oApp.ChildImageDir & "\recnew.gif"
                tlbRecSalva.GlyphPath = oApp.ChildImageDir & "\recagg.gif"
                tlbRecCancella.GlyphPath = oApp.ChildImageDir & "\recdelete.gif"
                tlbRecRipristina.GlyphPath = oApp.ChildImageDir & "\recrestore.gif"
                tlbRecDividi.GlyphPath = oApp.ChildImageDir & "\dividi.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbIntegr.GlyphPath = oApp.ChildImageDir & "\int.gif"
                tlbNavigazione.GlyphPath = oApp.ChildImageDir & "\navigazione.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try
            ' Called after the glyph block, whether or not every glyph was assigned.
            tlbMain.NTSSetToolTip()


            Dim dtTipPaga As New DataTable
            dtTipPaga.Columns.Add("cod", GetType(Short))
            dtTipPaga.Columns.Add("val", GetType(String))

            dtTipPaga.Rows.Add(New Object() {1, "Tratta"})
            dtTipPaga.Rows.Add(New Object() {2, "R.B. o RIBA"})
            dtTipPaga.Rows.Add(New Object() {3, "Rim.Diretta"})
            dtTipPaga.Rows.Add(New Object() {4, "Contanti"})
            dtTipPaga.Rows.Add(New Object() {5, "Accr.Bancario"})

            Dim dtDaAver As New DataTable
            dtDaAver.Columns.Add("cod", GetType(String))
            dtDaAver.Columns.Add("val", GetType(String))

            dtDaAver.Rows.Add(New Object() {"D", "Attiva"})
            dtDaAver.Rows.Add(New Object() {"A", "Passiva"})

            ' The first row's code is a single space, not an empty string, so a blank sc_tipcvs
            ' value matches "(Nessuno)" only if it is stored as one space.
            Dim dtTipCvs As New DataTable
            dtTipCvs.Columns.Add("cod", GetType(String))
            dtTipCvs.Columns.Add("val", GetType(String))

            dtTipCvs.Rows.Add(New Object() {" ", "(Nessuno)"})
            dtTipCvs.Rows.Add(New Object() {"EMI", "Emissione e regolamento CVS"})
            dtTipCvs.Rows.Add(New Object() {"INF", "Inferiore al limite CVS"})
            dtTipCvs.Rows.Add(New Object() {"SNR", "Soggetto non residente"})

            ' Three-state flag for sc_insolu. Besides "N" and "S", the value "O" marks an original
            ' instalment that went unpaid.
            Dim dtFlinsolu As New DataTable
            dtFlinsolu.Columns.Add("cod", GetType(String))
            dtFlinsolu.Columns.Add("val", GetType(String))

            dtFlinsolu.Rows.Add(New Object() {"N", "No"})
            dtFlinsolu.Rows.Add(New Object() {"S", "Si"})
            dtFlinsolu.Rows.Add(New Object() {"O", "Rata orig. insoluta"})
            dtFlinsolu.AcceptChanges()

            ' Like dtTipCvs, the "no RID" choice is a single-space code. That keeps the blank
            ' entry in the same value set as "C" and "B".
            Dim dtTiporid As New DataTable
            dtTiporid.Columns.Add("cod", GetType(String))
            dtTiporid.Columns.Add("val", GetType(String))

            dtTiporid.Rows.Add(New Object() {" ", "No RID"})
            dtTiporid.Rows.Add(New Object() {"C", "SDD CORE/RID ordinario"})
            dtTiporid.Rows.Add(New Object() {"B", "SDD B2B/RID veloce"})
            dtTiporid.AcceptChanges()

            Dim dtTiposeqrid As New DataTable
            dtTiposeqrid.Columns.Add("cod", GetType(String))
            dtTiposeqrid.Columns.Add("val", GetType(String))

            dtTiposeqrid.Rows.Add(New Object() {" ", "Rata unica"})
            dtTiposeqrid.Rows.Add(New Object() {"P", "Prima rata"})
            dtTiposeqrid.Rows.Add(New Object() {"R", "Ricorrente"})
            dtTiposeqrid.Rows.Add(New Object() {"U", "Ultima rata"})
            dtTiposeqrid.AcceptChanges()

            ' The checkbox stores "S" when checked and "N" when not.
            ckHideScadCliAut.NTSSetParam(oMenu, oApp.Tr(Me, 130045350137098261, "Nascondi scadenze autorizzate"), "S", "N")

            ' Uses the application amount format, matching the sc_importo-style grid columns.
            edTotSel.NTSSetParam(oMenu, oApp.Tr(Me, 130047034883020121, "Totale selezionato"), oApp.FormatImporti)

            ' Registers the grid with the menu object before any of its columns are configured.
            grvScad.NTSSetParam(oMenu, "GESTIONE SCADENZIARIO")

            '-campi da visualizzare nella griglia
            sc_conto.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128252074894160000, "Conto"), 3)
            sc_annpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074894316000, "Anno P"), "0", 4, 0, 9999)
            ' The series length comes from CLN__STD.SerieMaxLen, shared with sc_alfdoc and
            ' sc_alfpro, so every series field keeps the same limit.
            sc_alfpar.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128252074894472000, "S.P"), CLN__STD.SerieMaxLen, False)
            sc_numpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074894628000, "Num. P"), "0", 9, 0, 999999999)
            sc_numrata.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074894784000, "N.rata"), "0", 4, 0, 9999)
            sc_datsca.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128252074894940000, "Scadenza"), False)
            sc_causale.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128252074895096000, "Causale"), 86)
            sc_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128252074895252000, "Descrizione"), 255, True)
            ' Combo columns bind by "val" for display and "cod" for storage, so the grid data
            ' holds the code, not the description.
            sc_darave.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128252074895408000, "DA"), dtDaAver, "val", "cod")
            ' Amount columns allow negatives, from -9999999999999 to 9999999999999 with length 20.
            sc_importo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074895564000, "Importo"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            sc_importoda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074895720000, "Importo DA"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            sc_datdoc.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128252074895876000, "Data Doc"), True)
            sc_alfdoc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128252074896032000, "S.Doc."), CLN__STD.SerieMaxLen, False)
            sc_numdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074896188000, "Num.Doc"), "0", 9, 0, 999999999)
            sc_insolu.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128252074896344000, "Insoluto"), dtFlinsolu, "val", "cod")
            sc_codpaga.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128252074896500000, "Cod.pag."), 215)
            sc_tippaga.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128252074896656000, "Tipo pag."), dtTipPaga, "val", "cod")
            sc_codbanc.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128252074896812000, "Cod.NS banca"), 62)
            sc_sollec.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074896968000, "N.sollec."), "0", 4, 0, 9999)
            sc_codvalu.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128252074897124000, "Cod. valuta"), 301)
            sc_impval.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074897280000, "Imp. valuta"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            sc_impvalda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074897436000, "Imp. valuta DA"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            sc_codcage.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128252074897592000, "Cod.agente"), 69)
            sc_abi.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128252074897748000, "Abi"), 48)
            sc_cab.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128252074897904000, "Cab"), 49)
            sc_numcc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128252074898060000, "C/C"), 70, True)
            sc_controp.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128252074898216000, "Cod.controp."), 3)
            ' Unlike the amount columns, the exchange rate's minimum is 0, so negative rates fall
            ' outside the range, which tops out at 99999999.
            sc_cambio.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074898372000, "Cambio"), sFormatCambio, 20, 0, 99999999)
            sc_impfat.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074898528000, "Imp.fattura"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            ' This checkbox stores "S" or "C" rather than the "S"/"N" pair used by the other
            ' flags.
            sc_salcon.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128252074898684000, "Notula"), "S", "C")
            sc_banc1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128252074898840000, "Descr.Banca"), 35, True)
            sc_banc2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128252074898996000, "Descr.Filiale"), 35, True)
            sc_flsta.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128252074899152000, "Stampato"), "S", "N")
            sc_fldis.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128252074899308000, "Autorizzato"), "S", "N")
            sc_flsaldato.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128252074899464000, "Pagato"), "S", "N")
            sc_dtdist.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128252074899620000, "Data autorizzazione"), True)
            sc_opdist.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128252074899776000, "Op. autorizzazione"), 20, True)
            sc_dtsaldato.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128252074899932000, "Data pagam."), True)
            sc_coddest.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128252074900088000, "Cod.dest.pagam."), 8)
            ' Links the destination column to the account column, so destination lookups can
            ' depend on the row's sc_conto value.
            sc_coddest.CliePerDestdiv = sc_conto
            sc_bolli.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074900244000, "Bolli"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            sc_speins.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074900400000, "Spese imsol."), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            sc_anneff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074900556000, "Anno eff"), "0", 4, 0, 9999)
            sc_numeff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074900712000, "Num.eff"), "0", 9, 0, 999999999)
            sc_anndist.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074900868000, "Anno dist"), "0", 4, 0, 9999)
            sc_numdist.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074901024000, "Num.dist"), "0", 9, 0, 999999999)
            sc_datreg.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128252074901180000, "Data reg."), True)
            sc_numreg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074901336000, "Num.reg."), "0", 9, 0, 999999999)
            sc_rgsaldato.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074901492000, "Num.reg.pagam."), "0", 9, 0, 999999999)
            sc_integr.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128252074901648000, "Integr."), "S", "N")
            sc_numprot.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074901804000, "Num.prot."), "0", 9, 0, 999999999)
            sc_ultagg.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128252074901960000, "Data ult.agg."), False)
            sc_caubloc.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128252074902116000, "Caus.blocco"), 86)
            sc_opnome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128252074902272000, "Operatore"), 20, False)
            sc_commeca.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128252074902428000, "Commessa"), 10)
            ' The sub-commessa lookup is string-keyed (STRTabe), while the other lookups here use
            ' numeric keys.
            sc_subcommeca.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 128252074902584000, "Sub.Comm."), 11, False)
            sc_alfpro.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128252074902740000, "Serie prot."), CLN__STD.SerieMaxLen, False)
            sc_gennac.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128252074902896000, "Gen.nota acc."), "S", "N")
            sc_impabb.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074903052000, "Imp.Abbuno"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            sc_cauval.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128252074903208000, "Cau. valutaria"), 5, True)

            ' Bound to dtTipCvs, so the stored value is one of " ", "EMI", "INF" or "SNR".
            sc_tipcvs.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128252074903364000, "Tipo CVS"), dtTipCvs, "val", "cod")

            sc_cin.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128378879308358000, "CIN"), 1, True)
            sc_prefiban.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128378879590250000, "Prefisso IBAN italia"), 4, True)
            sc_iban.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128378879604446000, "IBAN estero"), 70, True)

            ' Uses the same 4-digit, 0 to 9999 range as sc_numrata, which suits a value that
            ' refers back to an instalment number.
            sc_numratarif.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129475945097322344, "Insoluto Num. rata originaria"), "0", 4, 0, 9999)
            sc_codstpg.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129482968390468957, "Codice sottotipo pagamento"), 347)
            sc_codnaut.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129482980413216436, "Codice nota autorizzativa"), 348)
            sc_desnotaut.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129482981401223124, "Descriziione note per autorizzazione"), 255, True)
            sc_dtprevip.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129482982331727604, "Data prevista incasso/pagamento"), True)
            sc_fldatprbl.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129482982790182708, "Data prevista bloccata"), "S", "N")
            sc_datscadorig.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129482983234262260, "Data scadenza originaria"), True)
            sc_codincdiff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129627942300751953, "Num. ABPD"), "0", 9, 0, 999999999)

            sc_swift.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130187049061101724, "Codice BIC/SWIFT"), 14, True)
            sc_dtmandrid.NTSSetParamDATA(oMenu, oApp.Tr(Me, 130187048738861619, "Data sottoscrizione mandato RID"), True)
            sc_idmandrid.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130190639777479286, "ID mandato RID"), 35, True)
            sc_tiporid.NTSSetParamCMB(oMenu, oApp.Tr(Me, 130187048596353602, "Tipo RID"), dtTiporid, "val", "cod")
            sc_tiposeqrid.NTSSetParamCMB(oMenu, oApp.Tr(Me, 130187163751666824, "Tipo scad. RID"), dtTiposeqrid, "val", "cod")

            sc_cup.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130473935999951111, "Cup"), 15, True)
            sc_cig.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130473936013614817, "Cig"), 15, True)
            ' CType(100, Integer) is simply the length 100, written as an explicit Integer.
            sc_riferimpa.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130473936027080646, "Riferimenti ordine Pubblica Amministrazione"), CType(100, Integer), True)

            ' The xx_ columns start here. xx_selriga is a selection checkbox using "S"/"N", and
            ' the rest are string columns with length 0, each named after the sc_ code column it
            ' describes.
            xx_selriga.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129040481695264040, "Sel."), "S", "N")
            xx_conto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129040481771671268, "Descr. conto"), 0, True)
            xx_causale.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129040481816203088, "Descr. causale"), 0, True)
            xx_codpaga.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129040481841203408, "Descr. pagam."), 0, True)
            xx_codbanc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129040481864484956, "Descr. ns.banca"), 0, True)
            xx_controp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129040481897454128, "Descr. controp"), 0, True)
            xx_codvalu.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129040481919954416, "Descr. valuta"), 0, True)
            xx_codcage.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129040481948548532, "Descr. agente"), 0, True)
            xx_coddest.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129040481972611340, "Descr. destin."), 0, True)
            xx_commeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129040481992924100, "Descr. commessa"), 0, True)
            xx_caubloc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129279900965168051, "Descr. caus. blocco"), 0, True)
            xx_codstpg.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129489115173709252, "Descr. sottotipo pagam."), 0, True)
            xx_codnaut.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129482980819638292, "Descr. nota autorizzativa"), 0, True)

            ' Exactly seven columns are marked required: the account, the partita key (year,
            ' series, number), the instalment number, the due date and the payment type.
            sc_conto.NTSSetRichiesto()
            sc_annpar.NTSSetRichiesto()
            sc_alfpar.NTSSetRichiesto()
            sc_numpar.NTSSetRichiesto()
            sc_numrata.NTSSetRichiesto()
            sc_datsca.NTSSetRichiesto()
            sc_tippaga.NTSSetRichiesto()

            ' Registers ten back-colour entries. Each name is "backcolor_" followed by the grid
            ' column it colours, so renaming a column means updating its entry here.
            grvScad.AddColumnBackColor("backcolor_sc_importoda")
            grvScad.AddColumnBackColor("backcolor_sc_impvalda")
            grvScad.AddColumnBackColor("backcolor_sc_datsca")
            grvScad.AddColumnBackColor("backcolor_xx_codpaga")
            grvScad.AddColumnBackColor("backcolor_sc_insolu")
            grvScad.AddColumnBackColor("backcolor_sc_numratarif")
            grvScad.AddColumnBackColor("backcolor_sc_abi")
            grvScad.AddColumnBackColor("backcolor_sc_cab")
            grvScad.AddColumnBackColor("backcolor_sc_banc1")
            grvScad.AddColumnBackColor("backcolor_sc_banc2")

            ' Runs last, so a script sees the fully configured grid and can change any column set
            ' up above.
            NTSScriptExec("InitControls", Me, Nothing)


        Catch ex As Exception
            ' The error handler receives the form, oApp.InfoError and the error log file, with a
            ' final True flag. The exception does not propagate, so the form opens even if column
            ' setup fails partway.
            Dim sErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)

    End Sub

#End Region

End Class
